''' <summary>
''' Keeps settings from one run to the next in the registry, as values of a section key under the
''' current user's Software\APPName key.
''' </summary>
Public Class RegAccess

    Private Function SectionKey(ByVal Section As String) As String
        Return "HKEY_CURRENT_USER\Software\" & APPName & "\" & Section
    End Function

    ''' <summary>Returns False, leaving Value as it was, when the value was never set.</summary>
    Public Function GetValue(ByVal Section As String, ByVal Key As String, ByRef Value As String) As Boolean
        Dim oValue As Object = Microsoft.Win32.Registry.GetValue(SectionKey(Section), Key, Nothing)
        If oValue Is Nothing Then Return False
        Value = CStr(oValue)
        Return True
    End Function

    Public Function SetValue(ByVal Section As String, ByVal Key As String, ByVal Value As String) As Boolean
        Microsoft.Win32.Registry.SetValue(SectionKey(Section), Key, Value)
        Return True
    End Function
End Class
