Partial Class frmGPSMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGPSMain))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.btn4Dir = New System.Windows.Forms.ToolBarButton
        Me.btnOverview = New System.Windows.Forms.ToolBarButton
        Me.btnCenter = New System.Windows.Forms.ToolBarButton
        Me.btnText = New System.Windows.Forms.ToolBarButton
        Me.btnStake = New System.Windows.Forms.ToolBarButton
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.fOverview = New OpenNETCF.Windows.Forms.GroupBox
        Me.LJobName = New System.Windows.Forms.Label
        Me.LFileName = New System.Windows.Forms.Label
        Me.fExport = New OpenNETCF.Windows.Forms.GroupBox
        Me.oDMS = New System.Windows.Forms.RadioButton
        Me.oDecDeg = New System.Windows.Forms.RadioButton
        Me.ExportEntire = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ExportHeader = New System.Windows.Forms.CheckBox
        Me.cmbDelimiter = New System.Windows.Forms.ComboBox
        Me.ScaleFactor = New System.Windows.Forms.TextBox
        Me.DecimalPlaces = New System.Windows.Forms.TextBox
        Me.LExpProgress = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.fEnterPoint = New OpenNETCF.Windows.Forms.GroupBox
        Me.cbDMS = New System.Windows.Forms.CheckBox
        Me.cbWaypoint2 = New System.Windows.Forms.CheckBox
        Me.oLatLong = New System.Windows.Forms.RadioButton
        Me.oNorthEast = New System.Windows.Forms.RadioButton
        Me.cmbEnterLayer = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Command1 = New System.Windows.Forms.Button
        Me.FCIn = New System.Windows.Forms.TextBox
        Me.ElevationIn = New System.Windows.Forms.TextBox
        Me.EastingIn = New System.Windows.Forms.TextBox
        Me.NorthingIn = New System.Windows.Forms.TextBox
        Me.PointNumIn = New System.Windows.Forms.TextBox
        Me.FC = New System.Windows.Forms.Label
        Me.LElevation = New System.Windows.Forms.Label
        Me.Longitude = New System.Windows.Forms.Label
        Me.Latitude = New System.Windows.Forms.Label
        Me.PointNum = New System.Windows.Forms.Label
        Me.AddSave = New System.Windows.Forms.Button
        Me.AddExit = New System.Windows.Forms.Button
        Me.Sound1 = New OpenNETCF.Windows.Forms.SoundPlayer
        Me.GPSTestTimer = New System.Windows.Forms.Timer
        Me.tInfo = New System.Windows.Forms.TextBox
        Me.fAnnotate = New OpenNETCF.Windows.Forms.GroupBox
        Me.PB1 = New System.Windows.Forms.PictureBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.cColor = New System.Windows.Forms.Button
        Me.cDisplay = New System.Windows.Forms.Button
        Me.cCancel = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbTextLayer = New System.Windows.Forms.ComboBox
        Me.cmbSize = New System.Windows.Forms.ComboBox
        Me.LEast = New System.Windows.Forms.Label
        Me.LNorth = New System.Windows.Forms.Label
        Me.cbWaypoint = New System.Windows.Forms.CheckBox
        Me.cbItalic = New System.Windows.Forms.CheckBox
        Me.cbStrikeout = New System.Windows.Forms.CheckBox
        Me.cbUnderline = New System.Windows.Forms.CheckBox
        Me.cbBold = New System.Windows.Forms.CheckBox
        Me.cmbText = New System.Windows.Forms.ComboBox
        Me.tUserText = New System.Windows.Forms.TextBox
        Me.ColorDialog1 = New OpenNETCF.Windows.Forms.ColorDialog
        Me.FlashTimer = New System.Windows.Forms.Timer
        Me.ColorDialog2 = New OpenNETCF.Windows.Forms.ColorDialog
        Me.fTapDistance = New OpenNETCF.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.LNote = New System.Windows.Forms.Label
        Me.cbSearchFile = New System.Windows.Forms.CheckBox
        Me.cbHoldFirst = New System.Windows.Forms.CheckBox
        Me.LDistance = New System.Windows.Forms.Label
        Me.LBearing = New System.Windows.Forms.Label
        Me.LAzimuth = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.fRecord = New OpenNETCF.Windows.Forms.GroupBox
        Me.cRecord = New System.Windows.Forms.Button
        Me.cBack = New System.Windows.Forms.Button
        Me.LRecording = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.tInterval = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tRecordText = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.oDistance = New System.Windows.Forms.RadioButton
        Me.oTime = New System.Windows.Forms.RadioButton
        Me.timerRecord = New System.Windows.Forms.Timer
        Me.fStakeout = New OpenNETCF.Windows.Forms.GroupBox
        Me.GroupBox1 = New OpenNETCF.Windows.Forms.GroupBox
        Me.oRefMomentum = New System.Windows.Forms.RadioButton
        Me.oRefNorth = New System.Windows.Forms.RadioButton
        Me.LPointAz = New System.Windows.Forms.Label
        Me.LMoveAz = New System.Windows.Forms.Label
        Me.tDistGT = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.LStakeDist = New System.Windows.Forms.Label
        Me.LStakeAz = New System.Windows.Forms.Label
        Me.cbToGPS = New System.Windows.Forms.CheckBox
        Me.cTap = New System.Windows.Forms.Button
        Me.cMin = New System.Windows.Forms.Button
        Me.cGo = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.tStakePt = New System.Windows.Forms.TextBox
        Me.PicDir = New System.Windows.Forms.PictureBox
        Me.cbBg = New System.Windows.Forms.CheckBox
        Me.cbNE = New System.Windows.Forms.CheckBox
        Me.oFrom = New System.Windows.Forms.RadioButton
        Me.oTo = New System.Windows.Forms.RadioButton
        Me.tmrWaitCursor = New System.Windows.Forms.Timer
        Me.fTapData = New OpenNETCF.Windows.Forms.GroupBox
        Me.LTapDataEast = New System.Windows.Forms.Label
        Me.LTapDataNorth = New System.Windows.Forms.Label
        Me.LTapDataLong = New System.Windows.Forms.Label
        Me.LTapDataLat = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem11)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem24)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem41)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem1.Text = "File"
        Me.MenuItem2.Text = "Load Quad Sheet"
        Me.MenuItem3.Text = "New File"
        Me.MenuItem4.Text = "Open File"
        Me.MenuItem5.Text = "-"
        Me.MenuItem6.Text = "Import Points"
        Me.MenuItem41.Checked = True
        Me.MenuItem41.Text = "Plot Imported Points"
        Me.MenuItem7.Text = "Export Points"
        Me.MenuItem8.Text = "-"
        Me.MenuItem9.Text = "About Pocket Quads.NET"
        Me.MenuItem10.Text = "Exit"
        Me.MenuItem11.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem14)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem15)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem16)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem17)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem18)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem19)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem42)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem20)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem21)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem22)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem23)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem31)
        Me.MenuItem11.MenuItems.Add(Me.MenuItem32)
        Me.MenuItem11.Text = "Edit"
        Me.MenuItem12.Text = "Enter Point"
        Me.MenuItem13.Text = "Settings"
        Me.MenuItem14.Text = "Line Settings"
        Me.MenuItem15.Text = "Layers"
        Me.MenuItem16.Text = "View Data"
        Me.MenuItem17.Text = "-"
        Me.MenuItem18.Text = "Tap View"
        Me.MenuItem19.Text = "Tap Distance"
        Me.MenuItem42.Text = "Tap Data"
        Me.MenuItem20.Text = "-"
        Me.MenuItem21.Text = "1:24,000 Scale"
        Me.MenuItem22.Text = "1:100,000 Scale"
        Me.MenuItem23.Text = "1:250,000 Scale"
        Me.MenuItem31.Text = "-"
        Me.MenuItem32.MenuItems.Add(Me.MenuItem33)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem34)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem35)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem36)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem37)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem38)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem39)
        Me.MenuItem32.MenuItems.Add(Me.MenuItem40)
        Me.MenuItem32.Text = "Zoom"
        Me.MenuItem33.Text = "Fit Window"
        Me.MenuItem34.Text = "25%"
        Me.MenuItem35.Text = "50%"
        Me.MenuItem36.Text = "75%"
        Me.MenuItem37.Text = "100%"
        Me.MenuItem38.Text = "150%"
        Me.MenuItem39.Text = "200%"
        Me.MenuItem40.Text = "300%"
        Me.MenuItem24.MenuItems.Add(Me.MenuItem25)
        Me.MenuItem24.MenuItems.Add(Me.MenuItem26)
        Me.MenuItem24.MenuItems.Add(Me.MenuItem27)
        Me.MenuItem24.MenuItems.Add(Me.MenuItem28)
        Me.MenuItem24.MenuItems.Add(Me.MenuItem29)
        Me.MenuItem24.MenuItems.Add(Me.MenuItem30)
        Me.MenuItem24.Text = "GPS"
        Me.MenuItem25.Text = "Start GPS"
        Me.MenuItem26.Text = "GPS Data"
        Me.MenuItem27.Text = "GPS Satellites"
        Me.MenuItem28.Text = "GPS Recorder"
        Me.MenuItem29.Text = "GPS Data Test"
        Me.MenuItem30.Text = "Utilities"
        Me.SaveFileDialog1.FileName = "doc1"
        Me.SaveFileDialog1.InitialDirectory = "\My Documents"
        Me.ToolBar1.Buttons.Add(Me.btn4Dir)
        Me.ToolBar1.Buttons.Add(Me.btnOverview)
        Me.ToolBar1.Buttons.Add(Me.btnCenter)
        Me.ToolBar1.Buttons.Add(Me.btnText)
        Me.ToolBar1.Buttons.Add(Me.btnStake)
        Me.btn4Dir.ImageIndex = 0
        Me.btn4Dir.Pushed = True
        Me.btn4Dir.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnOverview.ImageIndex = 1
        Me.btnOverview.Pushed = True
        Me.btnOverview.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnCenter.ImageIndex = 2
        Me.btnCenter.Pushed = True
        Me.btnCenter.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnText.ImageIndex = 3
        Me.btnText.Pushed = True
        Me.btnText.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnStake.ImageIndex = 4
        Me.btnStake.Pushed = True
        Me.btnStake.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn3)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn4)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn5)
        Me.DataGridTextBoxColumn1.HeaderText = "Test"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 10
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 10
        Me.DataGridTextBoxColumn3.NullText = "(null)"
        Me.DataGridTextBoxColumn3.Width = 10
        Me.DataGridTextBoxColumn4.NullText = "(null)"
        Me.DataGridTextBoxColumn4.Width = 10
        Me.DataGridTextBoxColumn5.NullText = "(null)"
        Me.DataGridTextBoxColumn5.Width = 10
        Me.fOverview.BackColor = System.Drawing.Color.LightGray
        Me.fOverview.Controls.Add(Me.LJobName)
        Me.fOverview.Controls.Add(Me.LFileName)
        Me.fOverview.Size = New System.Drawing.Size(104, 124)
        Me.LJobName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.LJobName.Location = New System.Drawing.Point(8, 106)
        Me.LJobName.Size = New System.Drawing.Size(88, 16)
        Me.LJobName.Text = "Job"
        Me.LJobName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LFileName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.LFileName.Location = New System.Drawing.Point(8, 90)
        Me.LFileName.Size = New System.Drawing.Size(88, 16)
        Me.LFileName.Text = "File"
        Me.LFileName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.fExport.BackColor = System.Drawing.Color.Yellow
        Me.fExport.Controls.Add(Me.oDMS)
        Me.fExport.Controls.Add(Me.oDecDeg)
        Me.fExport.Controls.Add(Me.ExportEntire)
        Me.fExport.Controls.Add(Me.Button1)
        Me.fExport.Controls.Add(Me.ExportHeader)
        Me.fExport.Controls.Add(Me.cmbDelimiter)
        Me.fExport.Controls.Add(Me.ScaleFactor)
        Me.fExport.Controls.Add(Me.DecimalPlaces)
        Me.fExport.Controls.Add(Me.LExpProgress)
        Me.fExport.Controls.Add(Me.Label3)
        Me.fExport.Controls.Add(Me.Label2)
        Me.fExport.Controls.Add(Me.Label1)
        Me.fExport.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fExport.Location = New System.Drawing.Point(464, 288)
        Me.fExport.Size = New System.Drawing.Size(225, 185)
        Me.fExport.Text = "Export Points"
        Me.fExport.Visible = False
        Me.oDMS.Checked = True
        Me.oDMS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oDMS.Location = New System.Drawing.Point(8, 120)
        Me.oDMS.Size = New System.Drawing.Size(104, 16)
        Me.oDMS.Text = "D.MMSSsssss"
        Me.oDecDeg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oDecDeg.Location = New System.Drawing.Point(8, 136)
        Me.oDecDeg.Size = New System.Drawing.Size(128, 16)
        Me.oDecDeg.Text = "Decimal Degrees"
        Me.ExportEntire.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ExportEntire.Location = New System.Drawing.Point(160, 120)
        Me.ExportEntire.Size = New System.Drawing.Size(56, 24)
        Me.ExportEntire.Text = "Export"
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(160, 152)
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.Text = "Exit"
        Me.ExportHeader.Checked = True
        Me.ExportHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ExportHeader.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ExportHeader.Location = New System.Drawing.Point(144, 64)
        Me.ExportHeader.Size = New System.Drawing.Size(72, 24)
        Me.ExportHeader.Text = "Header"
        Me.cmbDelimiter.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbDelimiter.Items.Add("Comma")
        Me.cmbDelimiter.Items.Add("Tab")
        Me.cmbDelimiter.Items.Add("Space")
        Me.cmbDelimiter.Location = New System.Drawing.Point(72, 64)
        Me.cmbDelimiter.Size = New System.Drawing.Size(64, 22)
        Me.ScaleFactor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ScaleFactor.Location = New System.Drawing.Point(88, 40)
        Me.ScaleFactor.Size = New System.Drawing.Size(120, 22)
        Me.ScaleFactor.Text = "1"
        Me.DecimalPlaces.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.DecimalPlaces.Location = New System.Drawing.Point(184, 16)
        Me.DecimalPlaces.Size = New System.Drawing.Size(24, 22)
        Me.DecimalPlaces.Text = "4"
        Me.LExpProgress.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LExpProgress.Location = New System.Drawing.Point(8, 96)
        Me.LExpProgress.Size = New System.Drawing.Size(208, 16)
        Me.LExpProgress.Text = "Status"
        Me.LExpProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.Text = "Delimiter"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.Text = "Scale Factor"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.Text = "Decimal Places (0-12)"
        Me.fEnterPoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fEnterPoint.Controls.Add(Me.cbDMS)
        Me.fEnterPoint.Controls.Add(Me.cbWaypoint2)
        Me.fEnterPoint.Controls.Add(Me.oLatLong)
        Me.fEnterPoint.Controls.Add(Me.oNorthEast)
        Me.fEnterPoint.Controls.Add(Me.cmbEnterLayer)
        Me.fEnterPoint.Controls.Add(Me.Label4)
        Me.fEnterPoint.Controls.Add(Me.Command1)
        Me.fEnterPoint.Controls.Add(Me.FCIn)
        Me.fEnterPoint.Controls.Add(Me.ElevationIn)
        Me.fEnterPoint.Controls.Add(Me.EastingIn)
        Me.fEnterPoint.Controls.Add(Me.NorthingIn)
        Me.fEnterPoint.Controls.Add(Me.PointNumIn)
        Me.fEnterPoint.Controls.Add(Me.FC)
        Me.fEnterPoint.Controls.Add(Me.LElevation)
        Me.fEnterPoint.Controls.Add(Me.Longitude)
        Me.fEnterPoint.Controls.Add(Me.Latitude)
        Me.fEnterPoint.Controls.Add(Me.PointNum)
        Me.fEnterPoint.Controls.Add(Me.AddSave)
        Me.fEnterPoint.Controls.Add(Me.AddExit)
        Me.fEnterPoint.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fEnterPoint.Location = New System.Drawing.Point(464, 40)
        Me.fEnterPoint.Size = New System.Drawing.Size(235, 235)
        Me.fEnterPoint.Text = "Add New Point"
        Me.fEnterPoint.Visible = False
        Me.cbDMS.Checked = True
        Me.cbDMS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbDMS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbDMS.Location = New System.Drawing.Point(104, 216)
        Me.cbDMS.Size = New System.Drawing.Size(88, 16)
        Me.cbDMS.Text = "Enter DMS"
        Me.cbWaypoint2.Checked = True
        Me.cbWaypoint2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbWaypoint2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbWaypoint2.Location = New System.Drawing.Point(8, 216)
        Me.cbWaypoint2.Size = New System.Drawing.Size(112, 16)
        Me.cbWaypoint2.Text = "Waypoint"
        Me.oLatLong.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oLatLong.Location = New System.Drawing.Point(8, 200)
        Me.oLatLong.Size = New System.Drawing.Size(104, 16)
        Me.oLatLong.Text = "Lat / Long"
        Me.oNorthEast.Checked = True
        Me.oNorthEast.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oNorthEast.Location = New System.Drawing.Point(8, 184)
        Me.oNorthEast.Size = New System.Drawing.Size(104, 16)
        Me.oNorthEast.Text = "Coordinate"
        Me.cmbEnterLayer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbEnterLayer.Items.Add("0")
        Me.cmbEnterLayer.Items.Add("1")
        Me.cmbEnterLayer.Items.Add("2")
        Me.cmbEnterLayer.Items.Add("3")
        Me.cmbEnterLayer.Items.Add("4")
        Me.cmbEnterLayer.Items.Add("5")
        Me.cmbEnterLayer.Items.Add("6")
        Me.cmbEnterLayer.Items.Add("7")
        Me.cmbEnterLayer.Items.Add("8")
        Me.cmbEnterLayer.Items.Add("9")
        Me.cmbEnterLayer.Location = New System.Drawing.Point(8, 160)
        Me.cmbEnterLayer.Size = New System.Drawing.Size(64, 22)
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.Label4.Location = New System.Drawing.Point(8, 144)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "Layer"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Command1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Command1.Location = New System.Drawing.Point(208, 208)
        Me.Command1.Size = New System.Drawing.Size(24, 24)
        Me.Command1.Text = "?"
        Me.FCIn.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FCIn.Location = New System.Drawing.Point(88, 120)
        Me.FCIn.Size = New System.Drawing.Size(136, 22)
        Me.FCIn.Text = ""
        Me.ElevationIn.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ElevationIn.Location = New System.Drawing.Point(88, 96)
        Me.ElevationIn.Size = New System.Drawing.Size(136, 22)
        Me.ElevationIn.Text = ""
        Me.EastingIn.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.EastingIn.Location = New System.Drawing.Point(88, 72)
        Me.EastingIn.Size = New System.Drawing.Size(136, 22)
        Me.EastingIn.Text = ""
        Me.NorthingIn.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.NorthingIn.Location = New System.Drawing.Point(88, 48)
        Me.NorthingIn.Size = New System.Drawing.Size(136, 22)
        Me.NorthingIn.Text = ""
        Me.PointNumIn.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PointNumIn.Location = New System.Drawing.Point(88, 24)
        Me.PointNumIn.Size = New System.Drawing.Size(136, 22)
        Me.PointNumIn.Text = ""
        Me.FC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FC.Location = New System.Drawing.Point(8, 120)
        Me.FC.Size = New System.Drawing.Size(64, 16)
        Me.FC.Text = "F Code"
        Me.LElevation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LElevation.Location = New System.Drawing.Point(8, 96)
        Me.LElevation.Size = New System.Drawing.Size(80, 16)
        Me.LElevation.Text = "Elevation"
        Me.Longitude.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Longitude.Location = New System.Drawing.Point(8, 72)
        Me.Longitude.Size = New System.Drawing.Size(80, 16)
        Me.Longitude.Text = "Longitude"
        Me.Latitude.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Latitude.Location = New System.Drawing.Point(8, 48)
        Me.Latitude.Size = New System.Drawing.Size(80, 16)
        Me.Latitude.Text = "Latitude"
        Me.PointNum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PointNum.Location = New System.Drawing.Point(8, 24)
        Me.PointNum.Size = New System.Drawing.Size(80, 16)
        Me.PointNum.Text = "Point Name"
        Me.AddSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AddSave.Location = New System.Drawing.Point(160, 152)
        Me.AddSave.Size = New System.Drawing.Size(64, 24)
        Me.AddSave.Text = "Save"
        Me.AddExit.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AddExit.Location = New System.Drawing.Point(80, 152)
        Me.AddExit.Size = New System.Drawing.Size(64, 24)
        Me.AddExit.Text = "Exit"
        Me.Sound1.SoundLocation = ""
        Me.GPSTestTimer.Interval = 300
        Me.tInfo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tInfo.Location = New System.Drawing.Point(0, 248)
        Me.tInfo.Size = New System.Drawing.Size(176, 22)
        Me.tInfo.Text = ""
        Me.tInfo.Visible = False
        Me.fAnnotate.BackColor = System.Drawing.Color.Magenta
        Me.fAnnotate.Controls.Add(Me.PB1)
        Me.fAnnotate.Controls.Add(Me.Button2)
        Me.fAnnotate.Controls.Add(Me.cColor)
        Me.fAnnotate.Controls.Add(Me.cDisplay)
        Me.fAnnotate.Controls.Add(Me.cCancel)
        Me.fAnnotate.Controls.Add(Me.Label6)
        Me.fAnnotate.Controls.Add(Me.Label5)
        Me.fAnnotate.Controls.Add(Me.cmbTextLayer)
        Me.fAnnotate.Controls.Add(Me.cmbSize)
        Me.fAnnotate.Controls.Add(Me.LEast)
        Me.fAnnotate.Controls.Add(Me.LNorth)
        Me.fAnnotate.Controls.Add(Me.cbWaypoint)
        Me.fAnnotate.Controls.Add(Me.cbItalic)
        Me.fAnnotate.Controls.Add(Me.cbStrikeout)
        Me.fAnnotate.Controls.Add(Me.cbUnderline)
        Me.fAnnotate.Controls.Add(Me.cbBold)
        Me.fAnnotate.Controls.Add(Me.cmbText)
        Me.fAnnotate.Controls.Add(Me.tUserText)
        Me.fAnnotate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fAnnotate.Location = New System.Drawing.Point(224, 0)
        Me.fAnnotate.Size = New System.Drawing.Size(240, 184)
        Me.fAnnotate.Text = "Annotation"
        Me.fAnnotate.Visible = False
        Me.PB1.Location = New System.Drawing.Point(136, 16)
        Me.PB1.Size = New System.Drawing.Size(8, 48)
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(152, 48)
        Me.Button2.Size = New System.Drawing.Size(80, 24)
        Me.Button2.Text = "Line Color"
        Me.cColor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cColor.Location = New System.Drawing.Point(152, 16)
        Me.cColor.Size = New System.Drawing.Size(80, 24)
        Me.cColor.Text = "Text Color"
        Me.cDisplay.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cDisplay.Location = New System.Drawing.Point(168, 120)
        Me.cDisplay.Size = New System.Drawing.Size(64, 24)
        Me.cDisplay.Text = "Store"
        Me.cCancel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cCancel.Location = New System.Drawing.Point(168, 88)
        Me.cCancel.Size = New System.Drawing.Size(64, 24)
        Me.cCancel.Text = "Cancel"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.Label6.Location = New System.Drawing.Point(96, 72)
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.Text = "Size"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.Label5.Location = New System.Drawing.Point(96, 112)
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.Text = "Layer"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmbTextLayer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbTextLayer.Items.Add("0")
        Me.cmbTextLayer.Items.Add("1")
        Me.cmbTextLayer.Items.Add("2")
        Me.cmbTextLayer.Items.Add("3")
        Me.cmbTextLayer.Items.Add("4")
        Me.cmbTextLayer.Items.Add("5")
        Me.cmbTextLayer.Items.Add("6")
        Me.cmbTextLayer.Items.Add("7")
        Me.cmbTextLayer.Items.Add("8")
        Me.cmbTextLayer.Items.Add("9")
        Me.cmbTextLayer.Location = New System.Drawing.Point(96, 128)
        Me.cmbTextLayer.Size = New System.Drawing.Size(56, 22)
        Me.cmbSize.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbSize.Items.Add("8")
        Me.cmbSize.Items.Add("12")
        Me.cmbSize.Items.Add("14")
        Me.cmbSize.Items.Add("18")
        Me.cmbSize.Items.Add("22")
        Me.cmbSize.Items.Add("28")
        Me.cmbSize.Items.Add("40")
        Me.cmbSize.Items.Add("70")
        Me.cmbSize.Location = New System.Drawing.Point(96, 88)
        Me.cmbSize.Size = New System.Drawing.Size(56, 22)
        Me.LEast.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LEast.Location = New System.Drawing.Point(120, 160)
        Me.LEast.Size = New System.Drawing.Size(112, 16)
        Me.LEast.Text = "Easting"
        Me.LEast.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LNorth.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LNorth.Location = New System.Drawing.Point(8, 160)
        Me.LNorth.Size = New System.Drawing.Size(112, 16)
        Me.LNorth.Text = "Northing"
        Me.LNorth.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cbWaypoint.Checked = True
        Me.cbWaypoint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbWaypoint.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbWaypoint.Location = New System.Drawing.Point(8, 136)
        Me.cbWaypoint.Size = New System.Drawing.Size(80, 16)
        Me.cbWaypoint.Text = "Waypoint"
        Me.cbItalic.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbItalic.Location = New System.Drawing.Point(8, 120)
        Me.cbItalic.Size = New System.Drawing.Size(80, 16)
        Me.cbItalic.Text = "Italic"
        Me.cbStrikeout.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbStrikeout.Location = New System.Drawing.Point(8, 104)
        Me.cbStrikeout.Size = New System.Drawing.Size(80, 16)
        Me.cbStrikeout.Text = "Strikeout"
        Me.cbUnderline.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbUnderline.Location = New System.Drawing.Point(8, 88)
        Me.cbUnderline.Size = New System.Drawing.Size(88, 16)
        Me.cbUnderline.Text = "Underline"
        Me.cbBold.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbBold.Location = New System.Drawing.Point(8, 72)
        Me.cbBold.Size = New System.Drawing.Size(80, 16)
        Me.cbBold.Text = "Bold"
        Me.cmbText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbText.Location = New System.Drawing.Point(8, 40)
        Me.cmbText.Size = New System.Drawing.Size(112, 22)
        Me.tUserText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tUserText.Location = New System.Drawing.Point(8, 16)
        Me.tUserText.Size = New System.Drawing.Size(112, 22)
        Me.tUserText.Text = ""
        Me.ColorDialog1.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ColorDialog1.CustomColors = New Integer() {-16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216}
        Me.ColorDialog2.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ColorDialog2.CustomColors = New Integer() {-16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216, -16777216}
        Me.fTapDistance.BackColor = System.Drawing.Color.Yellow
        Me.fTapDistance.Controls.Add(Me.Button3)
        Me.fTapDistance.Controls.Add(Me.LNote)
        Me.fTapDistance.Controls.Add(Me.cbSearchFile)
        Me.fTapDistance.Controls.Add(Me.cbHoldFirst)
        Me.fTapDistance.Controls.Add(Me.LDistance)
        Me.fTapDistance.Controls.Add(Me.LBearing)
        Me.fTapDistance.Controls.Add(Me.LAzimuth)
        Me.fTapDistance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fTapDistance.Location = New System.Drawing.Point(40, 56)
        Me.fTapDistance.Size = New System.Drawing.Size(152, 152)
        Me.fTapDistance.Text = "Tap Distance"
        Me.fTapDistance.Visible = False
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.Location = New System.Drawing.Point(40, 120)
        Me.Button3.Size = New System.Drawing.Size(72, 24)
        Me.Button3.Text = "Reset"
        Me.LNote.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LNote.Location = New System.Drawing.Point(8, 96)
        Me.LNote.Size = New System.Drawing.Size(136, 16)
        Me.LNote.Text = "Note"
        Me.LNote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cbSearchFile.Checked = True
        Me.cbSearchFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSearchFile.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbSearchFile.Location = New System.Drawing.Point(8, 80)
        Me.cbSearchFile.Size = New System.Drawing.Size(136, 16)
        Me.cbSearchFile.Text = "Search File"
        Me.cbHoldFirst.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbHoldFirst.Location = New System.Drawing.Point(8, 64)
        Me.cbHoldFirst.Size = New System.Drawing.Size(136, 16)
        Me.cbHoldFirst.Text = "Hold First Point"
        Me.LDistance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LDistance.Location = New System.Drawing.Point(8, 48)
        Me.LDistance.Size = New System.Drawing.Size(136, 16)
        Me.LDistance.Text = "Distance"
        Me.LDistance.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LBearing.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LBearing.Location = New System.Drawing.Point(8, 32)
        Me.LBearing.Size = New System.Drawing.Size(136, 16)
        Me.LBearing.Text = "Bearing"
        Me.LBearing.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LAzimuth.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LAzimuth.Location = New System.Drawing.Point(8, 16)
        Me.LAzimuth.Size = New System.Drawing.Size(136, 16)
        Me.LAzimuth.Text = "Azimuth"
        Me.LAzimuth.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.fRecord.BackColor = System.Drawing.Color.White
        Me.fRecord.Controls.Add(Me.cRecord)
        Me.fRecord.Controls.Add(Me.cBack)
        Me.fRecord.Controls.Add(Me.LRecording)
        Me.fRecord.Controls.Add(Me.Label9)
        Me.fRecord.Controls.Add(Me.tInterval)
        Me.fRecord.Controls.Add(Me.Label8)
        Me.fRecord.Controls.Add(Me.tRecordText)
        Me.fRecord.Controls.Add(Me.Label7)
        Me.fRecord.Controls.Add(Me.oDistance)
        Me.fRecord.Controls.Add(Me.oTime)
        Me.fRecord.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fRecord.Location = New System.Drawing.Point(160, 24)
        Me.fRecord.Size = New System.Drawing.Size(232, 160)
        Me.fRecord.Text = "GPS Recorder"
        Me.fRecord.Visible = False
        Me.cRecord.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cRecord.Location = New System.Drawing.Point(128, 120)
        Me.cRecord.Size = New System.Drawing.Size(64, 24)
        Me.cRecord.Text = "Start"
        Me.cBack.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cBack.Location = New System.Drawing.Point(40, 120)
        Me.cBack.Size = New System.Drawing.Size(64, 24)
        Me.cBack.Text = "Back"
        Me.LRecording.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LRecording.Location = New System.Drawing.Point(8, 104)
        Me.LRecording.Size = New System.Drawing.Size(216, 16)
        Me.LRecording.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(144, 80)
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.Text = "Sec(s)"
        Me.tInterval.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tInterval.Location = New System.Drawing.Point(96, 76)
        Me.tInterval.Size = New System.Drawing.Size(40, 22)
        Me.tInterval.Text = ""
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(8, 80)
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.Text = "Record Every"
        Me.tRecordText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tRecordText.Location = New System.Drawing.Point(40, 48)
        Me.tRecordText.Size = New System.Drawing.Size(184, 22)
        Me.tRecordText.Text = "GPS Point"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(8, 56)
        Me.Label7.Size = New System.Drawing.Size(32, 16)
        Me.Label7.Text = "Text"
        Me.oDistance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oDistance.Location = New System.Drawing.Point(8, 32)
        Me.oDistance.Size = New System.Drawing.Size(144, 16)
        Me.oDistance.Text = "Record by Distance"
        Me.oTime.Checked = True
        Me.oTime.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oTime.Location = New System.Drawing.Point(8, 16)
        Me.oTime.Size = New System.Drawing.Size(136, 16)
        Me.oTime.Text = "Record by Time"
        Me.timerRecord.Interval = 500
        Me.fStakeout.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fStakeout.Controls.Add(Me.GroupBox1)
        Me.fStakeout.Controls.Add(Me.LStakeDist)
        Me.fStakeout.Controls.Add(Me.LStakeAz)
        Me.fStakeout.Controls.Add(Me.cbToGPS)
        Me.fStakeout.Controls.Add(Me.cTap)
        Me.fStakeout.Controls.Add(Me.cMin)
        Me.fStakeout.Controls.Add(Me.cGo)
        Me.fStakeout.Controls.Add(Me.Label10)
        Me.fStakeout.Controls.Add(Me.tStakePt)
        Me.fStakeout.Controls.Add(Me.PicDir)
        Me.fStakeout.Controls.Add(Me.cbBg)
        Me.fStakeout.Controls.Add(Me.cbNE)
        Me.fStakeout.Controls.Add(Me.oFrom)
        Me.fStakeout.Controls.Add(Me.oTo)
        Me.fStakeout.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.fStakeout.Location = New System.Drawing.Point(232, 192)
        Me.fStakeout.Size = New System.Drawing.Size(232, 232)
        Me.fStakeout.Text = "Navigate"
        Me.fStakeout.Visible = False
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.oRefMomentum)
        Me.GroupBox1.Controls.Add(Me.oRefNorth)
        Me.GroupBox1.Controls.Add(Me.LPointAz)
        Me.GroupBox1.Controls.Add(Me.LMoveAz)
        Me.GroupBox1.Controls.Add(Me.tDistGT)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox1.Size = New System.Drawing.Size(216, 80)
        Me.GroupBox1.Text = "Reference"
        Me.oRefMomentum.Checked = True
        Me.oRefMomentum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oRefMomentum.Location = New System.Drawing.Point(128, 32)
        Me.oRefMomentum.Size = New System.Drawing.Size(72, 16)
        Me.oRefMomentum.Text = "Moving"
        Me.oRefNorth.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oRefNorth.Location = New System.Drawing.Point(128, 16)
        Me.oRefNorth.Size = New System.Drawing.Size(64, 16)
        Me.oRefNorth.Text = "North"
        Me.LPointAz.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LPointAz.Location = New System.Drawing.Point(8, 56)
        Me.LPointAz.Size = New System.Drawing.Size(112, 16)
        Me.LPointAz.Text = "Easting"
        Me.LPointAz.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LMoveAz.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LMoveAz.Location = New System.Drawing.Point(8, 40)
        Me.LMoveAz.Size = New System.Drawing.Size(112, 16)
        Me.LMoveAz.Text = "Northing"
        Me.LMoveAz.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.tDistGT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tDistGT.Location = New System.Drawing.Point(56, 16)
        Me.tDistGT.Size = New System.Drawing.Size(56, 22)
        Me.tDistGT.Text = "3"
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(8, 22)
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.Text = "Dist>"
        Me.LStakeDist.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LStakeDist.Location = New System.Drawing.Point(120, 128)
        Me.LStakeDist.Size = New System.Drawing.Size(104, 16)
        Me.LStakeDist.Text = "Distance"
        Me.LStakeDist.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LStakeAz.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LStakeAz.Location = New System.Drawing.Point(8, 128)
        Me.LStakeAz.Size = New System.Drawing.Size(104, 16)
        Me.LStakeAz.Text = "Azimuth"
        Me.LStakeAz.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cbToGPS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbToGPS.Location = New System.Drawing.Point(96, 112)
        Me.cbToGPS.Size = New System.Drawing.Size(120, 16)
        Me.cbToGPS.Text = "To GPS (vs Tap)"
        Me.cTap.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cTap.Location = New System.Drawing.Point(184, 88)
        Me.cTap.Size = New System.Drawing.Size(40, 24)
        Me.cTap.Text = "Tap"
        Me.cMin.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cMin.Location = New System.Drawing.Point(96, 88)
        Me.cMin.Size = New System.Drawing.Size(80, 24)
        Me.cMin.Text = "Minimize"
        Me.cGo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cGo.Location = New System.Drawing.Point(192, 32)
        Me.cGo.Size = New System.Drawing.Size(32, 24)
        Me.cGo.Text = "Go"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.Label10.Location = New System.Drawing.Point(96, 48)
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.Text = "Waypoint"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tStakePt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tStakePt.Location = New System.Drawing.Point(96, 64)
        Me.tStakePt.Size = New System.Drawing.Size(128, 22)
        Me.tStakePt.Text = ""
        Me.PicDir.Location = New System.Drawing.Point(8, 56)
        Me.PicDir.Size = New System.Drawing.Size(80, 72)
        Me.cbBg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbBg.Location = New System.Drawing.Point(104, 32)
        Me.cbBg.Size = New System.Drawing.Size(80, 16)
        Me.cbBg.Text = "Show Bg"
        Me.cbNE.Checked = True
        Me.cbNE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbNE.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbNE.Location = New System.Drawing.Point(104, 16)
        Me.cbNE.Size = New System.Drawing.Size(80, 16)
        Me.cbNE.Text = "Show NE"
        Me.oFrom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oFrom.Location = New System.Drawing.Point(8, 32)
        Me.oFrom.Size = New System.Drawing.Size(96, 16)
        Me.oFrom.Text = "From Point"
        Me.oTo.Checked = True
        Me.oTo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oTo.Location = New System.Drawing.Point(8, 16)
        Me.oTo.Size = New System.Drawing.Size(80, 16)
        Me.oTo.Text = "To Point"
        Me.tmrWaitCursor.Interval = 2000
        Me.fTapData.BackColor = System.Drawing.Color.SpringGreen
        Me.fTapData.Controls.Add(Me.LTapDataEast)
        Me.fTapData.Controls.Add(Me.LTapDataNorth)
        Me.fTapData.Controls.Add(Me.LTapDataLong)
        Me.fTapData.Controls.Add(Me.LTapDataLat)
        Me.fTapData.Controls.Add(Me.Label15)
        Me.fTapData.Controls.Add(Me.Label13)
        Me.fTapData.Controls.Add(Me.Label12)
        Me.fTapData.Controls.Add(Me.Label11)
        Me.fTapData.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.fTapData.Location = New System.Drawing.Point(112, 16)
        Me.fTapData.Size = New System.Drawing.Size(184, 88)
        Me.fTapData.Text = "Tap Data"
        Me.fTapData.Visible = False
        Me.LTapDataEast.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.LTapDataEast.Location = New System.Drawing.Point(48, 64)
        Me.LTapDataEast.Size = New System.Drawing.Size(128, 16)
        Me.LTapDataEast.Text = "Easting"
        Me.LTapDataEast.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LTapDataNorth.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.LTapDataNorth.Location = New System.Drawing.Point(48, 48)
        Me.LTapDataNorth.Size = New System.Drawing.Size(128, 16)
        Me.LTapDataNorth.Text = "Northing"
        Me.LTapDataNorth.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LTapDataLong.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.LTapDataLong.Location = New System.Drawing.Point(48, 32)
        Me.LTapDataLong.Size = New System.Drawing.Size(128, 16)
        Me.LTapDataLong.Text = "Longitude"
        Me.LTapDataLong.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LTapDataLat.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.LTapDataLat.Location = New System.Drawing.Point(48, 16)
        Me.LTapDataLat.Size = New System.Drawing.Size(128, 16)
        Me.LTapDataLat.Text = "Latitude"
        Me.LTapDataLat.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(4, 64)
        Me.Label15.Size = New System.Drawing.Size(32, 16)
        Me.Label15.Text = "East"
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(4, 48)
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.Text = "North"
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(4, 32)
        Me.Label12.Size = New System.Drawing.Size(36, 16)
        Me.Label12.Text = "Long"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(4, 16)
        Me.Label11.Size = New System.Drawing.Size(24, 16)
        Me.Label11.Text = "Lat"
        Me.BackColor = System.Drawing.Color.Lime
        Me.Controls.Add(Me.fTapData)
        Me.Controls.Add(Me.fStakeout)
        Me.Controls.Add(Me.fRecord)
        Me.Controls.Add(Me.fTapDistance)
        Me.Controls.Add(Me.fAnnotate)
        Me.Controls.Add(Me.tInfo)
        Me.Controls.Add(Me.fEnterPoint)
        Me.Controls.Add(Me.fExport)
        Me.Controls.Add(Me.fOverview)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Pocket Quads"

    End Sub
End Class
