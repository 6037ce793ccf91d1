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
End Class
