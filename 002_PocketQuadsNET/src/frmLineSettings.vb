''' <summary>
''' The layer StoreNewLine gives new lines, and whether GPS positions leave bread crumbs on the map.
''' </summary>
Public Class frmLineSettings

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmLineSettings_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    ''' <summary>
    ''' The window's X only hides the form, as on the Pocket PC, so its menu can show it again.
    ''' EndMyApp disposes it.
    ''' </summary>
    Private Sub frmLineSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Hide()
    End Sub
End Class
