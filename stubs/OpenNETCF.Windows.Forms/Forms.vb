' Stand-ins for the OpenNETCF.Windows.Forms controls of the Compact Framework, which can't be had
' here. Each hands on to the Windows Forms class that does the same work.

''' <summary>A container used as a panel on the forms, with Text and BorderStyle.</summary>
Public Class GroupBox
    Inherits System.Windows.Forms.Panel
End Class

''' <summary>Plays a WAV file: SoundLocation, Play and PlaySync.</summary>
Public Class SoundPlayer
    Inherits System.Media.SoundPlayer

    Private Shared ReadOnly Playing As New Object

    ''' <summary>Returns at once; the sound plays after any other, never two at a time.</summary>
    Public Shadows Sub Play()
        Dim t As New Threading.Thread(AddressOf PlaySync) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Shadows Sub PlaySync()
        SyncLock Playing
            MyBase.PlaySync()
        End SyncLock
    End Sub
End Class

''' <summary>Picks a colour: Color, CustomColors and ShowDialog.</summary>
Public Class ColorDialog
    Inherits System.Windows.Forms.ColorDialog
End Class
