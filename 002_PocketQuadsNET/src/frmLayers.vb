Public Class frmLayers

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The Visible boxes choose the layers drawn. The slice is loaded again, so the points and lines
    ''' of hidden layers go, and the view keeps its place, as Tap Distance's Reset keeps it.
    ''' </summary>
    Private Sub cRegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRegen.Click
        Dim cbLayer() As CheckBox = {cbLayer0, cbLayer1, cbLayer2, cbLayer3, cbLayer4, cbLayer5, cbLayer6, cbLayer7, cbLayer8, cbLayer9}
        For i As Integer = 0 To 9
            LayerVisible(i) = cbLayer(i).Checked
        Next i
        Dim Y, X As Long
        formGPSMain.Game1.DrawBackgroundScrollGetOffsets(X, Y)
        LoadImageSlice(ImageIndex)
        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(X, Y)
    End Sub

    Private Sub frmLayers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.GroupBox1.BackColor = Me.BackColor
        ' Index equals layer number because the items run "0" to "9"; this starts imports on layer
        ' 0.
        Me.cmbImportLayer.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Losing focus puts the main map window back in front.
    ''' </summary>
    Private Sub frmLayers_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    ''' <summary>
    ''' The window's X only hides the form, as on the Pocket PC, so its menu can show it again.
    ''' EndMyApp disposes it.
    ''' </summary>
    Private Sub frmLayers_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Hide()
    End Sub
End Class
