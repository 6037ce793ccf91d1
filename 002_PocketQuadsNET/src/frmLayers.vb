Public Class frmLayers

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cRegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRegen.Click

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
End Class
