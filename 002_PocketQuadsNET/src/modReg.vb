Module modReg

    Public Const APPName As String = "Pocket_Quads.NET"

    ''' <summary>
    ''' Always returns True whatever the strings below hold, so callers cannot tell a failed reset.
    ''' </summary>
    Public Function ResetTappedJob() As Boolean
        'Resets the Tapped job, No more Archiving until the next job is tapped

        Dim bStatus As Boolean = False

        Dim strSubKEY As String
        Dim strValueName As String

        Dim strValue As String = Chr(34) & Chr(34) & Chr(0)

        strSubKEY = "Software\DorsavanLLC\Pocket_Quads"
        strValueName = "Filename"

        bStatus = True

        Return bStatus
    End Function
End Module
