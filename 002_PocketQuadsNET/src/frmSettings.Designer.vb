<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Combo2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbSound As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoLoad As System.Windows.Forms.CheckBox
    Friend WithEvents cbStopNoQuad As System.Windows.Forms.CheckBox
    Friend WithEvents LRecords As System.Windows.Forms.Label
    Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
    Friend WithEvents tULCNorth As System.Windows.Forms.TextBox
    Friend WithEvents tULCEast As System.Windows.Forms.TextBox
    Friend WithEvents tImageX As System.Windows.Forms.TextBox
    Friend WithEvents tImageY As System.Windows.Forms.TextBox
    Friend WithEvents tScreenTapRad As System.Windows.Forms.TextBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents cRefreshRate As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSettings))
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbSound = New System.Windows.Forms.CheckBox
        Me.cbAutoLoad = New System.Windows.Forms.CheckBox
        Me.cbStopNoQuad = New System.Windows.Forms.CheckBox
        Me.LRecords = New System.Windows.Forms.Label
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me.tULCNorth = New System.Windows.Forms.TextBox
        Me.tULCEast = New System.Windows.Forms.TextBox
        Me.tImageX = New System.Windows.Forms.TextBox
        Me.tImageY = New System.Windows.Forms.TextBox
        Me.tScreenTapRad = New System.Windows.Forms.TextBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.cRefreshRate = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.Combo1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Combo1.Location = New System.Drawing.Point(80, 8)
        Me.Combo1.Size = New System.Drawing.Size(152, 22)
        '
        'Combo2
        '
        Me.Combo2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Combo2.Location = New System.Drawing.Point(80, 32)
        Me.Combo2.Size = New System.Drawing.Size(152, 22)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Image Zone"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(0, 32)
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.Text = "Job Zone"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(0, 56)
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.Text = "ULC North"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(0, 80)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "ULC East"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(0, 104)
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.Text = "Image X"
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(0, 128)
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.Text = "Image Y"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(0, 152)
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.Text = "Tap Radius"
        '
        'cbSound
        '
        Me.cbSound.Checked = True
        Me.cbSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSound.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbSound.Location = New System.Drawing.Point(8, 184)
        Me.cbSound.Size = New System.Drawing.Size(64, 16)
        Me.cbSound.Text = "Sound"
        '
        'cbAutoLoad
        '
        Me.cbAutoLoad.Checked = True
        Me.cbAutoLoad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAutoLoad.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbAutoLoad.Location = New System.Drawing.Point(8, 200)
        Me.cbAutoLoad.Size = New System.Drawing.Size(152, 16)
        Me.cbAutoLoad.Text = "Auto Quad Loading"
        '
        'cbStopNoQuad
        '
        Me.cbStopNoQuad.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbStopNoQuad.Location = New System.Drawing.Point(8, 216)
        Me.cbStopNoQuad.Size = New System.Drawing.Size(184, 16)
        Me.cbStopNoQuad.Text = "Stop if Quad Not Found"
        '
        'LRecords
        '
        Me.LRecords.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LRecords.Location = New System.Drawing.Point(8, 248)
        Me.LRecords.Size = New System.Drawing.Size(224, 16)
        Me.LRecords.Text = "Total Records"
        Me.LRecords.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LRecords.Visible = False
        '
        'Combo3
        '
        Me.Combo3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Combo3.Items.Add("Int'l Foot")
        Me.Combo3.Items.Add("Meters")
        Me.Combo3.Items.Add("US Foot")
        Me.Combo3.Location = New System.Drawing.Point(120, 176)
        Me.Combo3.Size = New System.Drawing.Size(112, 22)
        '
        'tULCNorth
        '
        Me.tULCNorth.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tULCNorth.Location = New System.Drawing.Point(88, 56)
        Me.tULCNorth.Size = New System.Drawing.Size(144, 22)
        Me.tULCNorth.Text = ""
        '
        'tULCEast
        '
        Me.tULCEast.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tULCEast.Location = New System.Drawing.Point(88, 80)
        Me.tULCEast.Size = New System.Drawing.Size(144, 22)
        Me.tULCEast.Text = ""
        '
        'tImageX
        '
        Me.tImageX.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tImageX.Location = New System.Drawing.Point(88, 104)
        Me.tImageX.Size = New System.Drawing.Size(144, 22)
        Me.tImageX.Text = ""
        Me.tImageX.Visible = False
        '
        'tImageY
        '
        Me.tImageY.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tImageY.Location = New System.Drawing.Point(88, 128)
        Me.tImageY.Size = New System.Drawing.Size(144, 22)
        Me.tImageY.Text = ""
        Me.tImageY.Visible = False
        '
        'tScreenTapRad
        '
        Me.tScreenTapRad.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tScreenTapRad.Location = New System.Drawing.Point(88, 152)
        Me.tScreenTapRad.Size = New System.Drawing.Size(32, 22)
        Me.tScreenTapRad.Text = "100"
        '
        'cRefreshRate
        '
        Me.cRefreshRate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cRefreshRate.Location = New System.Drawing.Point(128, 152)
        Me.cRefreshRate.Size = New System.Drawing.Size(104, 24)
        Me.cRefreshRate.Text = "Refresh Rate"
        '
        'frmSettings
        '
        Me.BackColor = System.Drawing.Color.Magenta
        Me.Controls.Add(Me.cRefreshRate)
        Me.Controls.Add(Me.tScreenTapRad)
        Me.Controls.Add(Me.tImageY)
        Me.Controls.Add(Me.tImageX)
        Me.Controls.Add(Me.tULCEast)
        Me.Controls.Add(Me.tULCNorth)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.LRecords)
        Me.Controls.Add(Me.cbStopNoQuad)
        Me.Controls.Add(Me.cbAutoLoad)
        Me.Controls.Add(Me.cbSound)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Combo1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "Settings"

    End Sub
End Class
