Option Strict On
Option Explicit On

Imports System

Imports Microsoft.VisualBasic

''' <summary>
''' Plays WAV sound through PlaySound, using coredll on Windows CE and winmm elsewhere. Every call
''' is asynchronous.
''' </summary>
Public Class Sound
    Private Const SND_SYNC As Integer = 0 'play synchronously (default)
    Private Const SND_ASYNC As Integer = 1 'play asynchronously
    Private Const SND_NODEFAULT As Integer = 2 'silence (!default) if sound not found
    Private Const SND_MEMORY As Integer = 4 'lpszSoundName points to a memory file
    Private Const SND_LOOP As Integer = 8 'loop the sound until next sndPlaySound
    Private Const SND_NOSTOP As Integer = 16 'don't stop any currently playing sound

    Private Declare Function PlaySoundCE Lib "coredll.dll" Alias "PlaySoundW" (ByVal lpszName As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer
    Private Declare Function PlaySoundNT Lib "winmm.dll" Alias "PlaySoundA" (ByVal lpszName As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer
    Private Declare Function PlaySoundBytesCE Lib "CoreDll.dll" Alias "PlaySound" (ByVal szSound As IntPtr, ByVal hModule As IntPtr, ByVal dwFlags As Integer) As Int32
    Private Declare Function PlaySoundBytesNT Lib "winmm.dll" Alias "PlaySound" (ByVal szSound As IntPtr, ByVal hModule As IntPtr, ByVal dwFlags As Integer) As Integer
    ' Asynchronous play reads the WAV image after PlaySound has returned, so the image last played
    ' stays pinned until the next one replaces it.
    Private Shared m_hSound As GCHandle

    ''' <summary>
    ''' Play a Wav file
    ''' </summary>
    ''' <param name="FileName">Path of the Wav file to play.</param>
    Shared Function Play(ByVal FileName As String) As Object
        ' Asynchronous play returns at once. Without SND_NOSTOP, a new call stops the sound
        ' already playing.
        If System.Environment.OSVersion.Platform = PlatformID.WinCE Then
            Return PlaySoundCE(FileName, 0, SND_ASYNC)
        Else
            Return PlaySoundNT(FileName, 0, SND_ASYNC)
        End If
    End Function
    ''' <summary>
    ''' Play a Wav file from a collection of bytes
    ''' </summary>
    ''' <param name="btBytes">The bytes of the Wav file.</param>
    Shared Function Play(ByRef btBytes() As Byte) As Object
        Dim hOld As GCHandle = m_hSound
        m_hSound = GCHandle.Alloc(btBytes, GCHandleType.Pinned)
        If System.Environment.OSVersion.Platform = PlatformID.WinCE Then
            ' With SND_MEMORY the array must hold a complete WAV file image, header included. The
            ' API result, nonzero on success, is returned boxed.
            Play = PlaySoundBytesCE(m_hSound.AddrOfPinnedObject, IntPtr.Zero, SND_MEMORY Or SND_ASYNC)
        Else
            Play = PlaySoundBytesNT(m_hSound.AddrOfPinnedObject, IntPtr.Zero, SND_MEMORY Or SND_ASYNC)
        End If
        ' The call above has stopped the earlier sound, so its image is released now.
        If hOld.IsAllocated Then hOld.Free()
    End Function
End Class
