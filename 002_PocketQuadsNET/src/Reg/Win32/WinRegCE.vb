' Declares Windows CE registry functions from CoreDLL for direct platform calls, plus enums for
' the predefined root keys, creation results and value types. Every function is Shared, so callers
' use the class name with no instance. Each call returns the Win32 error code, which is zero on
' success. A typical sequence opens or creates a key under an HKEY root converted to IntPtr, reads
' or writes values through one of the RegQueryValueEx or RegSetValueEx overloads, and then passes
' the handle to RegCloseKey. The overloads differ only in how the data buffer is marshalled, so
' the byte count passed with it must match the type chosen.
Imports System.Runtime.InteropServices
Imports System.Text
Namespace Reg.Win32
Public Class WinRegCE

    ''' <summary>
    ''' Each handle received from RegOpenKeyEx or RegCreateKeyEx should be passed here once it is no
    ''' longer needed.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegCloseKey")> _
    Public Shared Function RegCloseKey(ByVal hKey As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegOverridePredefKey")> _
    Public Shared Function RegOverridePredefKey(ByVal hKey As IntPtr, ByVal hNewHKey As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegOpenUserClassesRoot")> _
    Public Shared Function RegOpenUserClassesRoot(ByVal hToken As IntPtr, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByVal phkResult As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegOpenCurrentUser")> _
    Public Shared Function RegOpenCurrentUser(ByVal samDesired As Integer, ByVal phkResult As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegDisablePredefinedCache")> _
    Public Shared Function RegDisablePredefinedCache() As Integer
    End Function

    ''' <summary>
    ''' phkResult is a ByVal IntPtr here, so the native call writes the new handle to the address
    ''' the caller supplies, and the caller must own that memory.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegConnectRegistry")> _
    Public Shared Function RegConnectRegistry(ByVal lpMachineName As String, ByVal hKey As IntPtr, ByVal phkResult As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegCreateKey")> _
    Public Shared Function RegCreateKey(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal phkResult As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Unlike RegCreateKey, the handle comes back through the ByRef phkResult. lpdwDisposition
    ''' reports whether the key was newly made or already existed, using the REGDISP values below.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegCreateKeyEx")> _
    Public Shared Function RegCreateKeyEx(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByVal lpSecurityAttributes As IntPtr, ByRef phkResult As IntPtr, ByRef lpdwDisposition As REGDISP) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegDeleteKey")> _
    Public Shared Function RegDeleteKey(ByVal hKey As IntPtr, ByVal lpSubKey As String) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegDeleteValue")> _
    Public Shared Function RegDeleteValue(ByVal hKey As IntPtr, ByVal lpValueName As String) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegEnumKey")> _
    Public Shared Function RegEnumKey(ByVal hKey As IntPtr, ByVal dwIndex As Integer, ByVal lpName As String, ByVal cbName As Integer) As Integer
    End Function

    ''' <summary>
    ''' lpcbName and lpcbClass are ByRef: the caller sets them to the buffer sizes, and the call
    ''' updates them to the lengths it actually used.
    ''' </summary>
    <DllImport("CoreDll.DLL", EntryPoint:="RegEnumKeyEx")> _
    Public Shared Function RegEnumKeyEx(ByVal hKey As IntPtr, ByVal dwIndex As Integer, ByVal lpName As String, ByRef lpcbName As Integer, ByVal lpReserved As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByVal lpftLastWriteTime As Integer) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegEnumValue")> _
    Public Shared Function RegEnumValue(ByVal hKey As IntPtr, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbValueName As Integer, ByRef lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Byte, ByRef lpcbData As Integer) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegLoadKey")> _
    Public Shared Function RegLoadKey(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal lpFile As String) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegNotifyChangeKeyValue")> _
    Public Shared Function RegNotifyChangeKeyValue(ByVal hKey As IntPtr, ByVal bWatchSubtree As Integer, ByVal dwNotifyFilter As Integer, ByVal hEvent As IntPtr, ByVal fAsynchronus As Integer) As Integer
    End Function

    ''' <summary>
    ''' As with RegCreateKey, the result handle goes to caller-supplied memory. RegOpenKeyEx below
    ''' returns the handle directly through ByRef and is simpler to call from managed code.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegOpenKey")> _
    Public Shared Function RegOpenKey(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal phkResult As IntPtr) As Integer
    End Function

    <DllImport("CoreDll.DLL", EntryPoint:="RegOpenKeyEx")> _
    Public Shared Function RegOpenKeyEx(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegQueryValue")> _
    Public Shared Function RegQueryValue(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal lpValue As String, ByRef lpcbValue As Integer) As Integer
    End Function

    ''' <summary>
    ''' Raw-buffer overload: if IntPtr.Zero is passed for iptrData, the standard API call only fills
    ''' lpcbData with the size needed, so a caller can size an unmanaged buffer and then call again.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegQueryValueEx")> _
    Public Shared Function RegQueryValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Res1 As Integer, ByRef lpType As REGTYPE, ByVal iptrData As IntPtr, ByRef lpcbData As Integer) As Integer
    End Function

    ''' <summary>
    ''' String overload: lpcbData counts bytes, not characters, and strings here are UTF-16. A
    ''' 10-character value therefore needs the StringBuilder capacity set and lpcbData of at least
    ''' 22 (10 × 2 + 2 for the terminator).
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegQueryValueEx")> _
    Public Shared Function RegQueryValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Res1 As Integer, ByRef lpType As REGTYPE, ByVal strData As StringBuilder, ByRef lpcbData As Integer) As Integer
    End Function

    ''' <summary>
    ''' DWORD overload: piData receives the value directly, and lpcbData should be 4. lpType reports
    ''' the stored type, which the caller should check is REG_DWORD before trusting piData.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegQueryValueEx")> _
    Public Shared Function RegQueryValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Res1 As Integer, ByRef lpType As REGTYPE, ByRef piData As Integer, ByRef lpcbData As Integer) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegReplaceKey")> _
    Public Shared Function RegReplaceKey(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal lpNewFile As String, ByVal lpOldFile As String) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegRestoreKey")> _
    Public Shared Function RegRestoreKey(ByVal hKey As IntPtr, ByVal lpFile As String, ByVal dwFlags As Integer) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegSaveKey")> _
    Public Shared Function RegSaveKey(ByVal hKey As IntPtr, ByVal lpFile As String, ByVal lpSecurityAttributes As IntPtr) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegSetValue")> _
    Public Shared Function RegSetValue(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    End Function

    ''' <summary>
    ''' Raw-buffer write: cbData is the exact byte length at lpData, and the caller keeps the buffer
    ''' valid for the duration of the call.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegSetValueEx")> _
    Public Shared Function RegSetValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Res1 As Integer, ByVal dwType As REGTYPE, ByVal lpData As IntPtr, ByVal cbData As Integer) As Integer
    End Function

    ''' <summary>
    ''' Integer write: pair this with REGTYPE.REG_DWORD and a cbData of 4.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegSetValueEx")> _
    Public Shared Function RegSetValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Res1 As Integer, ByVal dwType As REGTYPE, ByRef piData As Integer, ByVal cbData As Integer) As Integer
    End Function

    ''' <summary>
    ''' String write: cbData is in bytes including the terminator, so "abc" is written with (3 + 1)
    ''' × 2 = 8.
    ''' </summary>
    <DllImport("CoreDLL.DLL", EntryPoint:="RegSetValueEx")> _
    Public Shared Function RegSetValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal Res1 As Integer, ByVal dwType As REGTYPE, ByVal strData As String, ByVal cbData As Integer) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegUnLoadKey")> _
    Public Shared Function RegUnLoadKey(ByVal hKey As IntPtr, ByVal lpSubKey As String) As Integer
    End Function

    <DllImport("CoreDLL.DLL", EntryPoint:="RegSaveKeyEx")> _
    Public Shared Function RegSaveKeyEx(ByVal hKey As IntPtr, ByVal lpFile As String, ByVal lpSecurityAttributes As IntPtr, ByVal Flags As Integer) As Integer
    End Function

    ''' <summary>
    ''' Holds no state; all members are Shared and usable without constructing an instance.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Predefined root handles. As VB Integer literals these are negative; HKEY_CLASSES_ROOT is
    ''' -2147483648. They are passed as hKey by wrapping the value in New IntPtr(...).
    ''' </summary>
    Public Enum HKEY As Integer
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
        HKEY_PERFORMANCE_TEXT = &H80000050
        HKEY_PERFORMANCE_NLSTEXT = &H80000060
        HKEY_CURRENT_CONFIG = &H80000005
    End Enum

    ''' <summary>
    ''' Returned through lpdwDisposition of RegCreateKeyEx.
    ''' </summary>
    Public Enum REGDISP As Integer
        REG_CREATED_NEW_KEY = 1
        REG_OPENED_EXISTING_KEY = 2
    End Enum

    ''' <summary>
    ''' REG_DWORD and REG_DWORD_LITTLE_ENDIAN share the value 4, so converting 4 back to a name
    ''' yields only one of them.
    ''' </summary>
    Public Enum REGTYPE As Integer
        REG_NONE = 0
        REG_SZ = 1
        REG_EXPAND_SZ = 2
        REG_BINARY = 3
        REG_DWORD = 4
        REG_DWORD_LITTLE_ENDIAN = 4
        REG_DWORD_BIG_ENDIAN = 5
        REG_LINK = 6
        REG_MULTI_SZ = 7
        REG_RESOURCE_LIST = 8
    End Enum

End Class
End Namespace
