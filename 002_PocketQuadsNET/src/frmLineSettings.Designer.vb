<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLineSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLineLayer As System.Windows.Forms.ComboBox
    Friend WithEvents cbBreadCrumbs As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbLineLayer = New System.Windows.Forms.ComboBox
        Me.cbBreadCrumbs = New System.Windows.Forms.CheckBox
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "Line Layer"
        '
        'cmbLineLayer
        '
        Me.cmbLineLayer.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbLineLayer.Location = New System.Drawing.Point(96, 24)
        Me.cmbLineLayer.Size = New System.Drawing.Size(136, 22)
        Me.cmbLineLayer.SelectedIndex = 0
        '
        'cbBreadCrumbs
        '
        Me.cbBreadCrumbs.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbBreadCrumbs.Location = New System.Drawing.Point(8, 64)
        Me.cbBreadCrumbs.Size = New System.Drawing.Size(160, 20)
        Me.cbBreadCrumbs.Text = "Bread Crumbs"
        '
        'frmLineSettings
        '
        Me.Controls.Add(Me.cbBreadCrumbs)
        Me.Controls.Add(Me.cmbLineLayer)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Line Settings"

    End Sub
End Class
