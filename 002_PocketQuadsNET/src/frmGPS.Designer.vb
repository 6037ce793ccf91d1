Partial Public Class frmGPS
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents bStop As System.Windows.Forms.Button
    Friend WithEvents bStart As System.Windows.Forms.Button
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents txtMagneticVariation As System.Windows.Forms.TextBox
    Friend WithEvents txtHeading As System.Windows.Forms.TextBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents txtSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lCnt As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents label13 As System.Windows.Forms.Label
    Friend WithEvents ddGrid As System.Windows.Forms.ComboBox
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents txtZone As System.Windows.Forms.TextBox
    Friend WithEvents Sound1 As OpenNETCF.Windows.Forms.SoundPlayer
    Friend WithEvents fBigView As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents cSmallView As System.Windows.Forms.Button
    Friend WithEvents tBigLat As System.Windows.Forms.Label
    Friend WithEvents tBigLong As System.Windows.Forms.Label
    Friend WithEvents tBigNorth As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tBigEast As System.Windows.Forms.Label
    Friend WithEvents tBigElev As System.Windows.Forms.Label
    Friend WithEvents LJobDatum As System.Windows.Forms.Label
    Friend WithEvents Sound2 As OpenNETCF.Windows.Forms.SoundPlayer
    Friend WithEvents Sound3 As OpenNETCF.Windows.Forms.SoundPlayer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PB1 As System.Windows.Forms.PictureBox
    Friend WithEvents GPSTimer As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cBigView As System.Windows.Forms.Button
    Friend WithEvents cbMPH As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents txtEasting As System.Windows.Forms.TextBox
    Friend WithEvents txtNorthing As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tImageE As System.Windows.Forms.TextBox
    Friend WithEvents tImageN As System.Windows.Forms.TextBox
    Friend WithEvents LImageDatum As System.Windows.Forms.Label
    Friend WithEvents txtLongitude As System.Windows.Forms.TextBox
    Friend WithEvents txtLatitude As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents tGeoidZ As System.Windows.Forms.TextBox
    Friend WithEvents lComStatus As System.Windows.Forms.Label
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents ddBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents ddPort As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        'resources
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGPS))

        'create components
        Me.bStop = New System.Windows.Forms.Button()
        Me.bStart = New System.Windows.Forms.Button()
        Me.label6 = New System.Windows.Forms.Label()
        Me.txtMagneticVariation = New System.Windows.Forms.TextBox()
        Me.txtHeading = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.lCnt = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.label13 = New System.Windows.Forms.Label()
        Me.ddGrid = New System.Windows.Forms.ComboBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.txtZone = New System.Windows.Forms.TextBox()
        Me.Sound1 = New OpenNETCF.Windows.Forms.SoundPlayer()
        Me.fBigView = New OpenNETCF.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PB1 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.tBigElev = New System.Windows.Forms.Label()
        Me.tBigEast = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tBigNorth = New System.Windows.Forms.Label()
        Me.tBigLong = New System.Windows.Forms.Label()
        Me.tBigLat = New System.Windows.Forms.Label()
        Me.cSmallView = New System.Windows.Forms.Button()
        Me.Sound2 = New OpenNETCF.Windows.Forms.SoundPlayer()
        Me.Sound3 = New OpenNETCF.Windows.Forms.SoundPlayer()
        Me.GPSTimer = New System.Windows.Forms.Timer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cBigView = New System.Windows.Forms.Button()
        Me.cbMPH = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.label11 = New System.Windows.Forms.Label()
        Me.label12 = New System.Windows.Forms.Label()
        Me.txtEasting = New System.Windows.Forms.TextBox()
        Me.txtNorthing = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tImageE = New System.Windows.Forms.TextBox()
        Me.tImageN = New System.Windows.Forms.TextBox()
        Me.LJobDatum = New System.Windows.Forms.Label()
        Me.LImageDatum = New System.Windows.Forms.Label()
        Me.txtLongitude = New System.Windows.Forms.TextBox()
        Me.txtLatitude = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.tGeoidZ = New System.Windows.Forms.TextBox()
        Me.lComStatus = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.ddBaudRate = New System.Windows.Forms.ComboBox()
        Me.ddPort = New System.Windows.Forms.ComboBox()
        '
        'bStop
        '
        Me.bStop.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.bStop.Location = New System.Drawing.Point(152, 200)
        Me.bStop.Size = New System.Drawing.Size(84, 24)
        Me.bStop.Text = "Stop GPS"
        '
        'bStart
        '
        Me.bStart.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.bStart.Location = New System.Drawing.Point(152, 232)
        Me.bStart.Size = New System.Drawing.Size(84, 24)
        Me.bStart.Text = "Start GPS"
        '
        'label6
        '
        Me.label6.Font = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.label6.Location = New System.Drawing.Point(168, 52)
        Me.label6.Size = New System.Drawing.Size(64, 16)
        Me.label6.Text = "Heading"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtMagneticVariation
        '
        Me.txtMagneticVariation.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtMagneticVariation.Location = New System.Drawing.Point(168, 108)
        Me.txtMagneticVariation.Size = New System.Drawing.Size(64, 20)
        Me.txtMagneticVariation.Text = ""
        Me.txtMagneticVariation.Visible = False
        '
        'txtHeading
        '
        Me.txtHeading.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtHeading.Location = New System.Drawing.Point(168, 68)
        Me.txtHeading.Size = New System.Drawing.Size(64, 20)
        Me.txtHeading.Text = ""
        '
        'label5
        '
        Me.label5.Font = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.label5.Location = New System.Drawing.Point(168, 0)
        Me.label5.Size = New System.Drawing.Size(56, 16)
        Me.label5.Text = "Speed"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtSpeed
        '
        Me.txtSpeed.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtSpeed.Location = New System.Drawing.Point(168, 16)
        Me.txtSpeed.Size = New System.Drawing.Size(64, 20)
        Me.txtSpeed.Text = ""
        '
        'lCnt
        '
        Me.lCnt.Location = New System.Drawing.Point(368, 184)
        Me.lCnt.Size = New System.Drawing.Size(40, 16)
        Me.lCnt.Text = "0"
        Me.lCnt.Visible = False
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(368, 168)
        Me.label1.Size = New System.Drawing.Size(48, 16)
        Me.label1.Text = "VB.NET"
        Me.label1.Visible = False
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(368, 232)
        Me.label13.Size = New System.Drawing.Size(68, 16)
        Me.label13.Text = "Grid"
        Me.label13.Visible = False
        '
        'ddGrid
        '
        Me.ddGrid.Location = New System.Drawing.Point(368, 200)
        Me.ddGrid.Size = New System.Drawing.Size(104, 22)
        Me.ddGrid.Visible = False
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(368, 248)
        Me.label10.Size = New System.Drawing.Size(40, 16)
        Me.label10.Text = "Zone"
        Me.label10.Visible = False
        '
        'txtZone
        '
        Me.txtZone.Location = New System.Drawing.Point(368, 264)
        Me.txtZone.Size = New System.Drawing.Size(64, 22)
        Me.txtZone.Text = ""
        Me.txtZone.Visible = False
        '
        'Sound1
        '
        Me.Sound1.SoundLocation = ""
        '
        'fBigView
        '
        Me.fBigView.BackColor = System.Drawing.Color.Coral
        Me.fBigView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fBigView.Controls.Add(Me.Label9)
        Me.fBigView.Controls.Add(Me.PB1)
        Me.fBigView.Controls.Add(Me.Button2)
        Me.fBigView.Controls.Add(Me.tBigElev)
        Me.fBigView.Controls.Add(Me.tBigEast)
        Me.fBigView.Controls.Add(Me.Label16)
        Me.fBigView.Controls.Add(Me.Label15)
        Me.fBigView.Controls.Add(Me.Label14)
        Me.fBigView.Controls.Add(Me.tBigNorth)
        Me.fBigView.Controls.Add(Me.tBigLong)
        Me.fBigView.Controls.Add(Me.tBigLat)
        Me.fBigView.Controls.Add(Me.cSmallView)
        Me.fBigView.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fBigView.Location = New System.Drawing.Point(488, 8)
        Me.fBigView.Size = New System.Drawing.Size(240, 248)
        Me.fBigView.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label9.Location = New System.Drawing.Point(8, 176)
        Me.Label9.Size = New System.Drawing.Size(128, 16)
        Me.Label9.Text = "GPS Fix"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PB1
        '
        Me.PB1.Location = New System.Drawing.Point(8, 192)
        Me.PB1.Size = New System.Drawing.Size(128, 48)
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(140, 208)
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.Text = "Satellites"
        '
        'tBigElev
        '
        Me.tBigElev.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.tBigElev.Location = New System.Drawing.Point(48, 136)
        Me.tBigElev.Size = New System.Drawing.Size(176, 32)
        Me.tBigElev.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tBigEast
        '
        Me.tBigEast.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.tBigEast.Location = New System.Drawing.Point(48, 104)
        Me.tBigEast.Size = New System.Drawing.Size(176, 32)
        Me.tBigEast.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(8, 136)
        Me.Label16.Size = New System.Drawing.Size(28, 32)
        Me.Label16.Text = "Z"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(8, 104)
        Me.Label15.Size = New System.Drawing.Size(28, 32)
        Me.Label15.Text = "E"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(8, 72)
        Me.Label14.Size = New System.Drawing.Size(28, 32)
        Me.Label14.Text = "N"
        '
        'tBigNorth
        '
        Me.tBigNorth.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.tBigNorth.Location = New System.Drawing.Point(48, 72)
        Me.tBigNorth.Size = New System.Drawing.Size(176, 32)
        Me.tBigNorth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tBigLong
        '
        Me.tBigLong.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.tBigLong.Location = New System.Drawing.Point(8, 40)
        Me.tBigLong.Size = New System.Drawing.Size(216, 32)
        Me.tBigLong.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tBigLat
        '
        Me.tBigLat.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.tBigLat.Location = New System.Drawing.Point(8, 8)
        Me.tBigLat.Size = New System.Drawing.Size(216, 32)
        Me.tBigLat.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cSmallView
        '
        Me.cSmallView.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cSmallView.Location = New System.Drawing.Point(140, 176)
        Me.cSmallView.Size = New System.Drawing.Size(88, 24)
        Me.cSmallView.Text = "Small View"
        '
        'Sound2
        '
        Me.Sound2.SoundLocation = ""
        '
        'Sound3
        '
        Me.Sound3.SoundLocation = ""
        '
        'GPSTimer
        '
        Me.GPSTimer.Interval = 500
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(152, 168)
        Me.Button1.Size = New System.Drawing.Size(84, 24)
        Me.Button1.Text = "Satellites"
        '
        'cBigView
        '
        Me.cBigView.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cBigView.Location = New System.Drawing.Point(152, 136)
        Me.cBigView.Size = New System.Drawing.Size(84, 24)
        Me.cBigView.Text = "Big View"
        '
        'cbMPH
        '
        Me.cbMPH.Checked = True
        Me.cbMPH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbMPH.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cbMPH.Location = New System.Drawing.Point(168, 36)
        Me.cbMPH.Size = New System.Drawing.Size(64, 16)
        Me.cbMPH.Text = "MPH"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label19.Location = New System.Drawing.Point(168, 92)
        Me.Label19.Size = New System.Drawing.Size(64, 17)
        Me.Label19.Text = "Error"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label19.Visible = False
        '
        'label11
        '
        Me.label11.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label11.Location = New System.Drawing.Point(2, 36)
        Me.label11.Size = New System.Drawing.Size(32, 16)
        Me.label11.Text = "East"
        '
        'label12
        '
        Me.label12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label12.Location = New System.Drawing.Point(2, 18)
        Me.label12.Size = New System.Drawing.Size(40, 16)
        Me.label12.Text = "North"
        '
        'txtEasting
        '
        Me.txtEasting.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtEasting.Location = New System.Drawing.Point(40, 36)
        Me.txtEasting.Size = New System.Drawing.Size(104, 20)
        Me.txtEasting.Text = ""
        '
        'txtNorthing
        '
        Me.txtNorthing.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtNorthing.Location = New System.Drawing.Point(40, 16)
        Me.txtNorthing.Size = New System.Drawing.Size(104, 20)
        Me.txtNorthing.Text = ""
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(2, 92)
        Me.Label17.Size = New System.Drawing.Size(32, 16)
        Me.Label17.Text = "East"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(2, 74)
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.Text = "North"
        '
        'tImageE
        '
        Me.tImageE.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.tImageE.Location = New System.Drawing.Point(40, 92)
        Me.tImageE.Size = New System.Drawing.Size(104, 20)
        Me.tImageE.Text = ""
        '
        'tImageN
        '
        Me.tImageN.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.tImageN.Location = New System.Drawing.Point(40, 72)
        Me.tImageN.Size = New System.Drawing.Size(104, 20)
        Me.tImageN.Text = ""
        '
        'LJobDatum
        '
        Me.LJobDatum.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LJobDatum.Size = New System.Drawing.Size(160, 16)
        Me.LJobDatum.Text = "Job Datum"
        Me.LJobDatum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LImageDatum
        '
        Me.LImageDatum.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LImageDatum.Location = New System.Drawing.Point(0, 56)
        Me.LImageDatum.Size = New System.Drawing.Size(160, 16)
        Me.LImageDatum.Text = "Image Datum"
        Me.LImageDatum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtLongitude
        '
        Me.txtLongitude.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtLongitude.Location = New System.Drawing.Point(34, 132)
        Me.txtLongitude.Size = New System.Drawing.Size(110, 20)
        Me.txtLongitude.Text = ""
        '
        'txtLatitude
        '
        Me.txtLatitude.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtLatitude.Location = New System.Drawing.Point(40, 112)
        Me.txtLatitude.Size = New System.Drawing.Size(104, 20)
        Me.txtLatitude.Text = ""
        '
        'label3
        '
        Me.label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label3.Location = New System.Drawing.Point(2, 134)
        Me.label3.Size = New System.Drawing.Size(32, 16)
        Me.label3.Text = "Long"
        '
        'label2
        '
        Me.label2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label2.Location = New System.Drawing.Point(2, 114)
        Me.label2.Size = New System.Drawing.Size(24, 16)
        Me.label2.Text = "Lat"
        '
        'label4
        '
        Me.label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label4.Location = New System.Drawing.Point(2, 154)
        Me.label4.Size = New System.Drawing.Size(32, 16)
        Me.label4.Text = "Elev"
        '
        'tGeoidZ
        '
        Me.tGeoidZ.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.tGeoidZ.Location = New System.Drawing.Point(40, 152)
        Me.tGeoidZ.Size = New System.Drawing.Size(72, 20)
        Me.tGeoidZ.Text = ""
        '
        'lComStatus
        '
        Me.lComStatus.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lComStatus.Location = New System.Drawing.Point(8, 176)
        Me.lComStatus.Size = New System.Drawing.Size(136, 16)
        Me.lComStatus.Text = "Port not opened"
        Me.lComStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'label8
        '
        Me.label8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label8.Location = New System.Drawing.Point(8, 220)
        Me.label8.Size = New System.Drawing.Size(40, 16)
        Me.label8.Text = "Baud"
        '
        'label7
        '
        Me.label7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.label7.Location = New System.Drawing.Point(8, 196)
        Me.label7.Size = New System.Drawing.Size(32, 16)
        Me.label7.Text = "Port"
        '
        'ddBaudRate
        '
        Me.ddBaudRate.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ddBaudRate.Location = New System.Drawing.Point(48, 216)
        Me.ddBaudRate.Size = New System.Drawing.Size(96, 21)
        '
        'ddPort
        '
        Me.ddPort.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ddPort.Location = New System.Drawing.Point(48, 192)
        Me.ddPort.Size = New System.Drawing.Size(96, 21)
        '
        'frmGPS
        '
        Me.BackColor = System.Drawing.Color.Goldenrod
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.ddBaudRate)
        Me.Controls.Add(Me.ddPort)
        Me.Controls.Add(Me.lComStatus)
        Me.Controls.Add(Me.tGeoidZ)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.tImageN)
        Me.Controls.Add(Me.txtNorthing)
        Me.Controls.Add(Me.txtLongitude)
        Me.Controls.Add(Me.txtLatitude)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.LImageDatum)
        Me.Controls.Add(Me.LJobDatum)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.tImageE)
        Me.Controls.Add(Me.label11)
        Me.Controls.Add(Me.label12)
        Me.Controls.Add(Me.txtEasting)
        Me.Controls.Add(Me.fBigView)
        Me.Controls.Add(Me.txtMagneticVariation)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.cbMPH)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cBigView)
        Me.Controls.Add(Me.label13)
        Me.Controls.Add(Me.ddGrid)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.txtZone)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.txtHeading)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.txtSpeed)
        Me.Controls.Add(Me.lCnt)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.bStop)
        Me.Controls.Add(Me.bStart)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "Pocket Quads GPS"

    End Sub

#End Region

End Class
