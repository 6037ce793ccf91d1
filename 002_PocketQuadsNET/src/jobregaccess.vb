''' <summary>
''' Declares four private module-level fields: three strings and one Long.
''' </summary>
Module JobRegAccess
    Private gEZSection As String
    Private gEZKey As String

    Private gEZSubkey As String
    Private gEZValue As Long
End Module
