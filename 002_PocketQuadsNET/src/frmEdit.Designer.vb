Partial Class frmEdit
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEdit))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbWaypoint = New System.Windows.Forms.CheckBox
        Me.LName = New System.Windows.Forms.Label
        Me.LNorthing = New System.Windows.Forms.Label
        Me.LEasting = New System.Windows.Forms.Label
        Me.LLatitude = New System.Windows.Forms.Label
        Me.LLongitude = New System.Windows.Forms.Label
        Me.LElevation = New System.Windows.Forms.Label
        Me.LAutoNum = New System.Windows.Forms.Label
        Me.LQuad = New System.Windows.Forms.Label
        Me.LSlice = New System.Windows.Forms.Label
        Me.LFCode = New System.Windows.Forms.Label
        Me.LAttr = New System.Windows.Forms.Label
        Me.LClickN = New System.Windows.Forms.Label
        Me.LClickE = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LUnits = New System.Windows.Forms.Label
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.Text = "Name"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(0, 16)
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "Northing"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(0, 32)
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.Text = "Easting"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(0, 48)
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.Text = "Latitude"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(0, 64)
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.Text = "Longitude"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(0, 80)
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.Text = "Elevation"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(0, 96)
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.Text = "Auto #"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(0, 112)
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.Text = "Quad"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(0, 144)
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.Text = "FCode"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(0, 160)
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.Text = "Attributes"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(0, 176)
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.Text = "ClickN"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(0, 192)
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.Text = "ClickE"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(0, 208)
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.Text = "Units"
        '
        'cbWaypoint
        '
        Me.cbWaypoint.Enabled = False
        Me.cbWaypoint.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbWaypoint.Location = New System.Drawing.Point(24, 232)
        Me.cbWaypoint.Size = New System.Drawing.Size(80, 16)
        Me.cbWaypoint.Text = "Waypoint"
        '
        'LName
        '
        Me.LName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LName.Location = New System.Drawing.Point(80, 0)
        Me.LName.Size = New System.Drawing.Size(152, 16)
        Me.LName.Text = "Name"
        Me.LName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LNorthing
        '
        Me.LNorthing.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LNorthing.Location = New System.Drawing.Point(80, 16)
        Me.LNorthing.Size = New System.Drawing.Size(152, 16)
        Me.LNorthing.Text = "Name"
        Me.LNorthing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LEasting
        '
        Me.LEasting.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LEasting.Location = New System.Drawing.Point(80, 32)
        Me.LEasting.Size = New System.Drawing.Size(152, 16)
        Me.LEasting.Text = "Name"
        Me.LEasting.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LLatitude
        '
        Me.LLatitude.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LLatitude.Location = New System.Drawing.Point(80, 48)
        Me.LLatitude.Size = New System.Drawing.Size(152, 16)
        Me.LLatitude.Text = "Name"
        Me.LLatitude.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LLongitude
        '
        Me.LLongitude.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LLongitude.Location = New System.Drawing.Point(80, 64)
        Me.LLongitude.Size = New System.Drawing.Size(152, 16)
        Me.LLongitude.Text = "Name"
        Me.LLongitude.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LElevation
        '
        Me.LElevation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LElevation.Location = New System.Drawing.Point(80, 80)
        Me.LElevation.Size = New System.Drawing.Size(152, 16)
        Me.LElevation.Text = "Name"
        Me.LElevation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LAutoNum
        '
        Me.LAutoNum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LAutoNum.Location = New System.Drawing.Point(80, 96)
        Me.LAutoNum.Size = New System.Drawing.Size(152, 16)
        Me.LAutoNum.Text = "Name"
        Me.LAutoNum.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LQuad
        '
        Me.LQuad.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LQuad.Location = New System.Drawing.Point(80, 112)
        Me.LQuad.Size = New System.Drawing.Size(152, 16)
        Me.LQuad.Text = "Name"
        Me.LQuad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LSlice
        '
        Me.LSlice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LSlice.Location = New System.Drawing.Point(80, 128)
        Me.LSlice.Size = New System.Drawing.Size(152, 16)
        Me.LSlice.Text = "Name"
        Me.LSlice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LFCode
        '
        Me.LFCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LFCode.Location = New System.Drawing.Point(80, 144)
        Me.LFCode.Size = New System.Drawing.Size(152, 16)
        Me.LFCode.Text = "Name"
        Me.LFCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LAttr
        '
        Me.LAttr.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LAttr.Location = New System.Drawing.Point(80, 160)
        Me.LAttr.Size = New System.Drawing.Size(152, 16)
        Me.LAttr.Text = "Name"
        Me.LAttr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LClickN
        '
        Me.LClickN.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LClickN.Location = New System.Drawing.Point(80, 176)
        Me.LClickN.Size = New System.Drawing.Size(152, 16)
        Me.LClickN.Text = "Name"
        Me.LClickN.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LClickE
        '
        Me.LClickE.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LClickE.Location = New System.Drawing.Point(80, 192)
        Me.LClickE.Size = New System.Drawing.Size(152, 16)
        Me.LClickE.Text = "Name"
        Me.LClickE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(0, 128)
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.Text = "Slice"
        '
        'LUnits
        '
        Me.LUnits.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LUnits.Location = New System.Drawing.Point(80, 208)
        Me.LUnits.Size = New System.Drawing.Size(152, 16)
        Me.LUnits.Text = "Name"
        Me.LUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmEdit
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.LUnits)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.LClickE)
        Me.Controls.Add(Me.LClickN)
        Me.Controls.Add(Me.LAttr)
        Me.Controls.Add(Me.LFCode)
        Me.Controls.Add(Me.LSlice)
        Me.Controls.Add(Me.LQuad)
        Me.Controls.Add(Me.LAutoNum)
        Me.Controls.Add(Me.LElevation)
        Me.Controls.Add(Me.LLongitude)
        Me.Controls.Add(Me.LLatitude)
        Me.Controls.Add(Me.LEasting)
        Me.Controls.Add(Me.LNorthing)
        Me.Controls.Add(Me.LName)
        Me.Controls.Add(Me.cbWaypoint)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "Pocket Quads.NET"

    End Sub
#End Region

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LName As System.Windows.Forms.Label
    Friend WithEvents LNorthing As System.Windows.Forms.Label
    Friend WithEvents LEasting As System.Windows.Forms.Label
    Friend WithEvents LLatitude As System.Windows.Forms.Label
    Friend WithEvents LLongitude As System.Windows.Forms.Label
    Friend WithEvents LElevation As System.Windows.Forms.Label
    Friend WithEvents LAutoNum As System.Windows.Forms.Label
    Friend WithEvents LQuad As System.Windows.Forms.Label
    Friend WithEvents LSlice As System.Windows.Forms.Label
    Friend WithEvents LFCode As System.Windows.Forms.Label
    Friend WithEvents LClickN As System.Windows.Forms.Label
    Friend WithEvents LClickE As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LUnits As System.Windows.Forms.Label
    Friend WithEvents cbWaypoint As System.Windows.Forms.CheckBox
    Friend WithEvents LAttr As System.Windows.Forms.Label

End Class
