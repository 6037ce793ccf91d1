<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayers
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmbImportLayer As System.Windows.Forms.ComboBox
    Friend WithEvents cbAutoRegen As System.Windows.Forms.CheckBox
    Friend WithEvents cRegen As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLayers))
        Me.GroupBox1 = New OpenNETCF.Windows.Forms.GroupBox
        Me.cbLayer9 = New System.Windows.Forms.CheckBox
        Me.cbLayer8 = New System.Windows.Forms.CheckBox
        Me.cbLayer7 = New System.Windows.Forms.CheckBox
        Me.cbLayer6 = New System.Windows.Forms.CheckBox
        Me.cbLayer5 = New System.Windows.Forms.CheckBox
        Me.cbLayer4 = New System.Windows.Forms.CheckBox
        Me.cbLayer3 = New System.Windows.Forms.CheckBox
        Me.cbLayer2 = New System.Windows.Forms.CheckBox
        Me.cbLayer1 = New System.Windows.Forms.CheckBox
        Me.cbLayer0 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbImportLayer = New System.Windows.Forms.ComboBox
        Me.cbAutoRegen = New System.Windows.Forms.CheckBox
        Me.cRegen = New System.Windows.Forms.Button
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbLayer9)
        Me.GroupBox1.Controls.Add(Me.cbLayer8)
        Me.GroupBox1.Controls.Add(Me.cbLayer7)
        Me.GroupBox1.Controls.Add(Me.cbLayer6)
        Me.GroupBox1.Controls.Add(Me.cbLayer5)
        Me.GroupBox1.Controls.Add(Me.cbLayer4)
        Me.GroupBox1.Controls.Add(Me.cbLayer3)
        Me.GroupBox1.Controls.Add(Me.cbLayer2)
        Me.GroupBox1.Controls.Add(Me.cbLayer1)
        Me.GroupBox1.Controls.Add(Me.cbLayer0)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.Size = New System.Drawing.Size(88, 192)
        Me.GroupBox1.Text = "Visible"
        '
        'cbLayer9
        '
        Me.cbLayer9.Checked = True
        Me.cbLayer9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer9.Location = New System.Drawing.Point(8, 168)
        Me.cbLayer9.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer9.Text = "Layer 9"
        '
        'cbLayer8
        '
        Me.cbLayer8.Checked = True
        Me.cbLayer8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer8.Location = New System.Drawing.Point(8, 152)
        Me.cbLayer8.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer8.Text = "Layer 8"
        '
        'cbLayer7
        '
        Me.cbLayer7.Checked = True
        Me.cbLayer7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer7.Location = New System.Drawing.Point(8, 136)
        Me.cbLayer7.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer7.Text = "Layer 7"
        '
        'cbLayer6
        '
        Me.cbLayer6.Checked = True
        Me.cbLayer6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer6.Location = New System.Drawing.Point(8, 120)
        Me.cbLayer6.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer6.Text = "Layer 6"
        '
        'cbLayer5
        '
        Me.cbLayer5.Checked = True
        Me.cbLayer5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer5.Location = New System.Drawing.Point(8, 104)
        Me.cbLayer5.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer5.Text = "Layer 5"
        '
        'cbLayer4
        '
        Me.cbLayer4.Checked = True
        Me.cbLayer4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer4.Location = New System.Drawing.Point(8, 88)
        Me.cbLayer4.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer4.Text = "Layer 4"
        '
        'cbLayer3
        '
        Me.cbLayer3.Checked = True
        Me.cbLayer3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer3.Location = New System.Drawing.Point(8, 72)
        Me.cbLayer3.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer3.Text = "Layer 3"
        '
        'cbLayer2
        '
        Me.cbLayer2.Checked = True
        Me.cbLayer2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer2.Location = New System.Drawing.Point(8, 56)
        Me.cbLayer2.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer2.Text = "Layer 2"
        '
        'cbLayer1
        '
        Me.cbLayer1.Checked = True
        Me.cbLayer1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer1.Location = New System.Drawing.Point(8, 40)
        Me.cbLayer1.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer1.Text = "Layer 1"
        '
        'cbLayer0
        '
        Me.cbLayer0.Checked = True
        Me.cbLayer0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLayer0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbLayer0.Location = New System.Drawing.Point(8, 24)
        Me.cbLayer0.Size = New System.Drawing.Size(72, 16)
        Me.cbLayer0.Text = "Layer 0"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.Label1.Location = New System.Drawing.Point(96, 8)
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.Text = "Import Points Layer"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbImportLayer
        '
        Me.cmbImportLayer.Items.Add("0")
        Me.cmbImportLayer.Items.Add("1")
        Me.cmbImportLayer.Items.Add("2")
        Me.cmbImportLayer.Items.Add("3")
        Me.cmbImportLayer.Items.Add("4")
        Me.cmbImportLayer.Items.Add("5")
        Me.cmbImportLayer.Items.Add("6")
        Me.cmbImportLayer.Items.Add("7")
        Me.cmbImportLayer.Items.Add("8")
        Me.cmbImportLayer.Items.Add("9")
        Me.cmbImportLayer.Location = New System.Drawing.Point(96, 24)
        Me.cmbImportLayer.Size = New System.Drawing.Size(136, 22)
        '
        'cbAutoRegen
        '
        Me.cbAutoRegen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbAutoRegen.Location = New System.Drawing.Point(96, 56)
        Me.cbAutoRegen.Size = New System.Drawing.Size(144, 16)
        Me.cbAutoRegen.Text = "Auto Regen Screen"
        '
        'cRegen
        '
        Me.cRegen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cRegen.Location = New System.Drawing.Point(128, 80)
        Me.cRegen.Size = New System.Drawing.Size(80, 24)
        Me.cRegen.Text = "Regen"
        '
        'frmLayers
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Controls.Add(Me.cRegen)
        Me.Controls.Add(Me.cbAutoRegen)
        Me.Controls.Add(Me.cmbImportLayer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "Layers"

    End Sub
    Friend WithEvents cbLayer0 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer3 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer4 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer5 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer6 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer7 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer8 As System.Windows.Forms.CheckBox
    Friend WithEvents cbLayer9 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As OpenNETCF.Windows.Forms.GroupBox
End Class
