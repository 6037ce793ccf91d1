' Menu, toolbar and panel handlers of the main GPS map form, plus the form's startup in
' frmGPSMain_Load. Load sizes the form and its Game1 drawing window, sets many shared globals
' (image extents, colours, flags, timers), creates helper forms once, then reopens the job path
' stored in the registry. Several handlers first test JobIsOpen, and the file handlers hide Game1
' while a dialog is up and pass the chosen path to CreateDB, EstablishConnection, ImportPoints or
' ExportEntireASC. fOverview_Paint stores the grid cell size in StepCol and StepRow, which
' fOverview_MouseDown then uses to turn a tap into a 1-based image slice. Point entry goes through
' the fEnterPoint panel and AddSave_Click, which fills the gKeep globals before StoreNewPoint
' runs.
#Region " Imports "

Imports OpenNETCF.Win32.RegistryAccess
Imports DaltaDex.ASprite

Imports System.IO
Imports OpenNETCF.Drawing
Imports Ixtanex
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient

#End Region


#Region " Code "

Partial Public Class frmGPSMain
    Inherits System.Windows.Forms.Form

#Region " Event Handlers "

    ''' <summary>
    ''' The exit menu is routed through EndMyApp, because frmGPSMain_Closing cancels every ordinary
    ''' close of this form.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Call EndMyApp()
    End Sub

    ''' <summary>
    ''' Creates a new job file: the chosen .ppq path is built by CreateDB and then opened with
    ''' EstablishConnection. Cancelling the dialog does nothing but restore Game1.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        Dim strSaveFile As String
        Dim bolYes As Boolean
        Dim response As DialogResult

            'Create file for storage
            Game1.Visible = False
            SaveFileDialog1.Filter = "Pocket Quads (*.ppq)|*.ppq"
            response = SaveFileDialog1.ShowDialog()
            If response = DialogResult.OK Then
                strSaveFile = SaveFileDialog1.FileName
                ' CreateDB reports success as a Boolean. On failure the handler restores Game1
                ' itself before leaving early, since the final Visible line would be skipped.
                bolYes = CreateDB(strSaveFile)
                If bolYes = False Then
                    FlashMessage("Job not created.", True, 1000)
                    Game1.Visible = True
                    Exit Sub
                Else
                    EstablishConnection(strSaveFile)
                End If
            End If
            Game1.Visible = True
    End Sub

    ''' <summary>
    ''' Opens an existing .ppq job. Only an OK result reaches EstablishConnection; any other result
    ''' just restores Game1.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim response As DialogResult
            Game1.Visible = False
            OpenFileDialog1.Filter = "Pocket Quads (*.ppq)|*.ppq"
            response = OpenFileDialog1.ShowDialog()
            If response = DialogResult.OK Then
                EstablishConnection(OpenFileDialog1.FileName)
            End If
            Game1.Visible = True
    End Sub

    ''' <summary>
    ''' Point viewing needs an open job and at least one row in dbrspoints. The first of those two
    ''' tests to fail picks the message shown.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click

        If JobIsOpen = False Then
            FlashMessage("Open a Job", True, 1000)
        ElseIf dbrspoints.Count = 0 Then
            FlashMessage("No points.", True, 1000)
        Else
            ' One frmViewPoints instance is created on first use and reused afterwards, so later
            ' calls only show it and bring it forward.
            If IsNothing(formViewPoints) Then
                formViewPoints = New frmViewPoints
            End If
            formViewPoints.Show()
            formViewPoints.BringToFront()
        End If
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds the manifest resource name as assembly name, dot, MyName, ".ico". For an assembly
    ''' named App and MyName "gps", that is "App.gps.ico". The name must match the embedded resource
    ''' exactly.
    ''' </summary>
    Private Function GetIcon(ByVal MyName As String) As Icon
        'MyName is the icon name without the ".ico" extension
        Dim Myassembly As System.Reflection.Assembly
        Myassembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim MyStream As Stream = MyAssembly.GetManifestResourceStream _
            (Myassembly.GetName.Name & "." & _
            Myname & ".ico")
        Dim MyIcon As New Icon(MyStream)
        MyStream.Close()
        Return MyIcon
    End Function

    ''' <summary>
    ''' The overview and stakeout buttons are toggles: Pushed true shows the panel at the form's
    ''' top-left, and false hides it.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Dim strMessage As String = String.Empty

        If e.Button Is btn4Dir Then
        ElseIf e.Button Is btnOverview Then
            If btnOverview.Pushed = True Then
                fOverview.Visible = True
                fOverview.Top = 0
                fOverview.Left = 0
                fOverview.BringToFront()
            Else
                fOverview.Visible = False
            End If
        ElseIf e.Button Is btnStake Then
            'Display Stakeout
            If btnStake.Pushed = True Then
                formGPSMain.fStakeOut.Visible = True
                formGPSMain.fStakeOut.Top = 0
                formGPSMain.fStakeOut.Left = 0
                ' A stakeout panel height of 41 is its collapsed size. Only then is it grown to
                ' 232, with its controls shown and the azimuth and distance labels moved to 128. A
                ' panel that is already expanded is left as it is.
                If formGPSMain.fStakeOut.Height = 41 Then
                    formGPSMain.fStakeOut.Height = 232
                    Me.Label10.Visible = True
                    Me.oTo.Visible = True
                    Me.oFrom.Visible = True
                    Me.cbNE.Visible = True
                    Me.cbBG.Visible = True
                    Me.PicDir.Visible = True
                    Me.tStakePt.Visible = True
                    Me.cGo.Visible = True
                    Me.cMin.Visible = True
                    Me.cTap.Visible = True
                    Me.LStakeAz.Top = 128
                    Me.LStakeDist.Top = 128
                End If
                formGPSMain.fStakeOut.BringToFront()
                tStakePt.Focus()
            Else
                ' Hiding stakeout also lowers the input panel and clears TapSearch, so no tap
                ' search stays active with the panel gone.
                formGPSMain.fStakeOut.Visible = False
                InputPanel1.Enabled = False
                TapSearch = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Startup order matters here: Game1 must exist and be sized before DrawInit, and BackgroundW
    ''' and BackgroundH are read from it right afterwards. Helper forms are created before
    ''' LoadDefaults and the registry lookup, and the previous job is opened last, once all defaults
    ''' are in place.
    ''' </summary>
    Private Sub frmGPSMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RG As New RegAccess

        Dim strPrevJob As String
        Dim bPrevJob As Boolean

        Call WaitCursor(True)
        ' MyPath is the folder of the program files. The background image, GPS marker bitmap and
        ' sound file are all loaded from it.
        MyPath = DaltaDex.ASprite.Utility.AppPath()

        'Load game screen
        ' Above the toolbar the map has the Pocket PC's screen, 240 by 268.
        Me.ClientSize = New System.Drawing.Size(240, 268 + ToolBar1.Height)
        Game1 = New DaltaDex.ASprite.GameWindow
        ' Game1 covers the form above the toolbar. Menu handlers hide it while a dialog or panel is
        ' up and show it again on every path.
        Me.Controls.Add(Game1)
        With Game1
            ' Game1 takes the client area less the toolbar. With the 240 by 268 map that gives 240
            ' by 268, and BackgroundW and BackgroundH get those same values.
            .Size = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height - ToolBar1.Height)
            .Left = 0
            .Top = 0
            .DrawInit(Me, .Width, .Height, False, False)
            BackgroundW = .Width
            BackgroundH = .Height
        End With
        ' The background PNG is read from disk at startup, so a missing file stops the load at
        ' this line.
        Dim bmImage As New Bitmap(MyPath & IO.Path.DirectorySeparatorChar & "PQNetBackground.png")
        Game1.DrawBackgroundImage(bmImage, 0, 0, True)
        Game1.DrawSetTransparentColor(171, 160, 0)

        ' m_bmStar is loaded just before InitGPSSprite is called.
        m_bmStar = New Bitmap(MyPath & IO.Path.DirectorySeparatorChar & "GPS_Location_Dual.gif")
        InitGPSSprite()

        m_lTicks = 0
        m_lTotalTime = 0

        ' m_lTicks and m_lTotalTime are zeroed before Game1's timer is started with an interval of
        ' 100.
        Game1.TimerStartTimer(100)

        'Setup the Overview position and size widths
        GPSTimerRefresh = 1000
        fOverview.Top = 0
        fOverview.Left = 0
        OverviewBGColor = Color.LightSalmon
        ImageIndex = 1
        ImageCols = 8
        ImageRows = 8
        GridRepaint = 2
        ' GridRepaint is set to 2 and fOverview invalidated, so the grid paints with 8 columns and
        ' 8 rows and ImageIndex 1.
        fOverview.Invalidate()

        'Load the layers
        cmbEnterLayer.SelectedIndex = 0

        'Open settings from first load
        If IsNothing(formSettings) Then
            formSettings = New frmSettings
        End If

        'Open SPC stuff
        OpenSPC()
        ' OpenSPC runs before SPC_GetZones, and both run before the settings form's zone list is
        ' used by AddSave_Click.
        SPC_GetZones()

        'Set PI value
        PI = 4 * System.Math.Atan(1)

        Me.Sound1.SoundLocation = MyPath & "\Infend.wav"

        'create and then hide the Sat View Coordinate View
        formViewSats = New frmViewSats
        ' Show followed at once by Hide makes the form load while staying out of sight, so later
        ' Show calls only reveal it. formGPS gets the same treatment below.
        formViewSats.Show()
        formViewSats.Hide()

        'create and hide the GPS stuff
        formGPS = New frmGPS
        formGPS.Show()
        formGPS.Hide()

        'Initial settings since no settings i yet DB
        LoadDefaults()
        WaitCursor(False)
        'Picture settings
        MapScale = 24

        'Set adjustments - later reset with registration
        AdjHn = 4985436.614
        ' Both spans are 2.4384 units per image pixel, 6800 north and 4817 east. They must change
        ' together with ImageTotalHeight and ImageTotalWidth.
        AdjLn = AdjHn - 6800 * 2.4384
        ' Worked values: AdjLn = 4985436.614 - 16581.12 = 4968855.494, and AdjHe = 637095.274 +
        ' 11745.7728 = 648841.0468.
        AdjLe = 637095.274
        AdjHe = AdjLe + 4817 * 2.4384

        ' These pixel totals are the same 4817 and 6800 used in the AdjHe and AdjLn spans above.
        ImageTotalWidth = 4817
        ImageTotalHeight = 6800

        '*****2006 defaults
        TapDist = False
        IsScrolling = False
        SkipQuadCheck = 0
        GPSTest = False
        gCommit = True
        Inverse = False
        DrawLines = False

        ImageW = 1000
        ImageH = 1000

        '0 = North,1 = South,2 = East,3 = West
        Direction = 0
        ScrollAmount = 10
        ' The US survey foot in metres.
        US_Foot = 1200 / 3937
        GPSOn = False
        SizeIntX = ImageW
        SizeIntY = ImageH


        GPSDelay = False
        UserTimer = 10

        'File extension defaults
        myExtension = ".ppq"

        'Annotate screen location
        fAnnotate.Top = 0
        fAnnotate.Left = 0
        fAnnotate.Visible = False

        gKeepTextColor = Color.Black.ToArgb
        Game1.DrawSetTextColor(0, 0, 0)
        ColorDialog1.Color = Color.Black
        gKeepTextRed = 0
        gKeepTextGreen = 0
        gKeepTextBlue = 0
        'Line
        gKeepLineColor = Color.Black.ToArgb
        Game1.DrawSetDrawColor(0, 0, 0)
        PB1.BackColor = Color.Black
        gKeepRed = 0
        gKeepGreen = 0
        gKeepBlue = 0

        AutoPointNum = 0
        AutoLineNum = 0
        JobIsOpen = False
        gKeepLayer = "0"
        IsStaking = False
        IsRecording = False
        gLastN = 0
        gLastE = 0
        fEnterPoint.Visible = False
        fEnterPoint.Top = 0
        fEnterPoint.Left = 0

        TapSearch = False

        On Error GoTo 0

        LoadCodes()

        'Global Import flag for points 
        ImportPointsLayer = 0

        'Setup momentum code for change direction icon
        MomentumPreN = 0
        MomentumPreE = 0
        MomentumAz = 0

        gChangeD = 3
        gGPSStopped = False

        Me.cmbTextLayer.SelectedIndex = 0

        Me.cmbSize.SelectedIndex = 4

        InitLayers()

        Me.MenuItem32.Enabled = False

        If IsNothing(formEdit) Then
            formEdit = New frmEdit
        End If

        btnStake.Pushed = False

        ' Kilometres to miles using survey feet: 1000 / 0.3048006 / 5280 gives about 0.62137.
        KMtoMPH = 1000 / US_Foot / 5280

        If IsNothing(formLineSettings) Then
            formLineSettings = New frmLineSettings
        End If

        BreadColor = Color.MediumSeaGreen
        gKeepLineWidth = 3

        'Create settings from first load - used to be in load defaults
        If IsNothing(formSettings) Then
            ' formSettings normally already exists from earlier in Load. The Show and Hide pair
            ' loads it without leaving it on screen.
            formSettings = New frmSettings
        End If
        formSettings.Show()
        formSettings.Hide()

        'Try and open prev job.
        bPrevJob = RG.GetValue("Settings", "Job", strPrevJob)
        ' The previous job is reopened only if the registry read succeeds and returns a non-empty
        ' path. An empty path ends Load without connecting.
        If bPrevJob = True Then
            If strPrevJob = String.Empty Then Exit Sub
            EstablishConnection(strPrevJob)
        End If
    End Sub

    ''' <summary>
    ''' Draws the overview grid with whole-pixel cells and fills the current cell in red. It also
    ''' saves the cell size in StepCol and StepRow, which ComputeGridCol and ComputeGridRow depend
    ''' on, so taps map correctly only after a paint.
    ''' </summary>
    Private Sub fOverview_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fOverview.Paint

        Dim g As Graphics
        Dim x, y, StartX, StartY, Col, Row As Integer
        Dim BoxX, BoxY As Integer
        Dim pn As New Pen(Color.Black)
        Dim bb As Brush = New SolidBrush(Color.Red)
        Dim GridWidth As Integer

        g = e.Graphics

        GridWidth = fOverview.Width

        'Draw it
        fOverview.BackColor = OverviewBGColor

        ' The usable grid height is the panel height less the two name labels and a 4-pixel
        ' margin.
        y = fOverview.Height - LFileName.Height - LJobName.Height - 4

        ' Cell width is the floor of width over columns, reduced by 1 when the division is exact.
        ' For a width of 240 and 8 columns, 30 becomes 29.
        StartX = Int(GridWidth / ImageCols)
        If StartX = GridWidth / ImageCols Then
            StartX = StartX - 1
        End If
        StartY = Int(y / ImageRows)
        If StartY = y / ImageRows Then
            StartY = StartY - 1
        End If
        'recalc height
        y = StartY * ImageRows

        ' The grid width is trimmed to a whole number of cells, for example 29 * 8 = 232, so the
        ' right edge falls on a line.
        GridWidth = StartX * ImageCols

        ' Draws the column lines.
        For x = 0 To Globals.ImageCols * StartX Step StartX
            g.DrawLine(pn, x, 0, x, y)
        Next

        ' Draws the row lines
        For y = 0 To ((ImageRows - 1) * StartY) Step StartY
            ' After this For loop ends, y holds the limit plus one step. For 8 rows of 24 that is
            ' 168 + 24 = 192, the bottom edge that the next line draws.
            g.DrawLine(pn, 0, y, GridWidth, y)
        Next
        'Draws the last line
        g.DrawLine(pn, 0, y, GridWidth, y)
        ' The right edge is drawn from 0 down to one pixel above the bottom line.
        g.DrawLine(pn, GridWidth, 0, GridWidth, (y - 1))

        ' The highlighted cell is offset 1 pixel and drawn StartX - 1 by StartY - 1, so the red
        ' fill sits inside the black lines. Column 3 with StartX 29 fills x from 88 to 115.
        Col = GetCurrentCol()
        Row = GetCurrentRow()

        BoxX = Col * StartX + 1
        BoxY = Row * StartY + 1

        StepRow = StartY
        StepCol = StartX

        'Draw the current block based on theactive cell
        g.FillRectangle(bb, BoxX, BoxY, StartX - 1, StartY - 1)
        pn.Dispose()
        bb.Dispose()
        ' GridRepaint is cleared once the grid has been painted. The overview label shows
        ' gShowQuad after every paint.
        GridRepaint = 0
        formGPSMain.LFileName.Text = gShowQuad
    End Sub

    'redraws the grid after selecting the new one, the redraws the 
    'image tile selected so both images are loaded when you do the mousedown event
    Private Sub fOverview_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fOverview.MouseDown
        ' A tap on the cell already selected does nothing. Otherwise the slice number is computed,
        ' the grid is redrawn, and that slice's image is loaded.
        Dim xx, yy, Slice As Integer

        'Compute cell and Slice of data where the user DOWN clicked
        xx = ComputeGridCol(e.X)
        yy = ComputeGridRow(e.Y)
        If xx = gCurrentCol And yy = gCurrentRow Then Exit Sub
        ' Slices are numbered from 1, row by row. Row 2, column 3 with 8 columns gives 2 * 8 + 3 +
        ' 1 = 20.
        Slice = yy * ImageCols + xx + 1

        ImageIndex = Slice
        'redraw the panel
        GridRepaint = 2
        ' Invalidate only queues a repaint. By the time it runs, gCurrentCol and gCurrentRow below
        ' already hold the new cell.
        fOverview.Invalidate()
        'Save the new col and row
        gCurrentCol = xx
        gCurrentRow = yy
        LoadImageSlice(Slice)
    End Sub

    'Epilog block - compute the col and row that was User DOWN clicked on
    Private Function ComputeGridCol(ByVal x As Integer) As Integer
        ' The pixel is divided by the last painted cell width and floored. x = 100 with StepCol 29
        ' gives column 3.
        Dim rtn As Integer
        rtn = Int(x / StepCol)
        'Get Column Number
        Return rtn
    End Function

    Private Function ComputeGridRow(ByVal y As Integer) As Integer
        Dim rtn As Integer
        rtn = Int(y / StepRow)
        'Get Row Number
        Return rtn
    End Function


    ''' <summary>
    ''' Importing points requires an open job. Only an OK result from the .asc dialog reaches
    ''' ImportPoints, and Game1 is restored in both cases.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim response As System.Windows.Forms.DialogResult
        Dim PointsFile As String

        'Users must open a job before importing points
        If JobIsOpen = False Then
            FlashMessage("Open a Job", True, 1000)
        Else
            Game1.Visible = False

            OpenFileDialog1.Filter = "Points (*.asc)|*.asc"
            response = OpenFileDialog1.ShowDialog()

            If response = DialogResult.OK Then
                PointsFile = OpenFileDialog1.FileName
                ImportPoints(PointsFile)
            End If
            Game1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the export panel only when a job is open, so ExportEntire_Click and Button1 on that
    ''' panel are reached only with a job loaded.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click

        If JobIsOpen = False Then
            FlashMessage("Open a Job", True, 1000)
        Else
            fExport.Top = 0
            fExport.Left = 0
            fExport.Visible = True
            fExport.BringToFront()
            ' The delimiter choice is reset to the first entry each time the panel opens.
            cmbDelimiter.SelectedIndex = 0
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fExport.Visible = False
    End Sub

    ''' <summary>
    ''' Writes every point to the chosen .asc path through ExportEntireASC. Game1 is hidden only
    ''' while the save dialog is up.
    ''' </summary>
    Private Sub ExportEntire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportEntire.Click
        Dim response As DialogResult
        Dim strExport As String

        Game1.Visible = False
        SaveFileDialog1.Filter = "Points File (*.asc)|*.asc"
        response = SaveFileDialog1.ShowDialog()

        If response = DialogResult.OK Then
            strExport = SaveFileDialog1.FileName
            ExportEntireASC(strExport)
        End If
        Game1.Visible = True
    End Sub

    ''' <summary>
    ''' The about box text is built from the assembly's own version number. A ShowMessage result of
    ''' 6 opens the registration fields on formSplash.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim positive As Integer
        Dim verString As String
        Dim ask As String

        verString = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version.ToString()
        ask = "Pocket Quads(tm)" + vbCrLf
        ask = ask & "Version " & verString & vbCrLf
        ask = ask & " (c) Copyright 2003,2005" & vbCrLf
        ask = ask & "Qualalin J. Zalmeza"
        ask = ask & vbCrLf & "Change Registration?"

        positive = ShowMessage(ask, 3)
        ' IsChanging is set before formSplash is shown. Its four entry boxes are emptied so no
        ' earlier registration text remains.
        If positive = 6 Then
            IsChanging = True
            With formSplash
                .Show()
                .BringToFront()
                .Label4.Visible = False
                .GroupBox1.Visible = True
                .TextBox1.Text = ""
                .TextBox2.Text = ""
                .TextBox3.Text = ""
                .TextBox4.Text = ""
            End With
        End If
    End Sub

    ''' <summary>
    ''' Each entry field below raises the input panel when it gets focus and lowers it when it loses
    ''' focus.
    ''' </summary>
    Private Sub ScaleFactor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScaleFactor.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub ScaleFactor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScaleFactor.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub DecimalPlaces_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DecimalPlaces.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub DecimalPlaces_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DecimalPlaces.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click

        If JobIsOpen = False Then
            FlashMessage("Open a Job", True, 1000)
        Else
            fEnterPoint.Top = 0
            fEnterPoint.Left = 0

            If oNorthEast.Checked = False Then
                Latitude.Text = "Latitude"
                Longitude.Text = "Longitude"
            Else
                Latitude.Text = "Northing"
                Longitude.Text = "Easting"
            End If
            fEnterPoint.Visible = True
            fEnterPoint.BringToFront()
            PointNumIn.Text = CStr(AutoPointNum)
            PointNumIn.Focus()
        End If
    End Sub

    Private Sub AddExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddExit.Click
        fEnterPoint.Visible = False
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim sHelp As String

        'Display LatLong Entries
        sHelp = "Enter Latitude and Longitude" & vbCrLf
        sHelp = sHelp & "as DDD.MMSSsssss" & vbCrLf
        sHelp = sHelp & "Example: 101.451522334" & vbCrLf
        sHelp = sHelp & "Note - Longitude is assumed West"
        Call ShowMessage(sHelp, 1)
    End Sub

    Private Sub PointNumIn_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointNumIn.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub PointNumIn_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PointNumIn.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' In lat/long mode with cbDMS checked, the keypad form opens instead of the input panel. gTag
    ''' "DMS" and gLatLongEntry 1 mark the northing (latitude) field as the target; any other case
    ''' just raises the input panel.
    ''' </summary>
    Private Sub NorthingIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NorthingIn.GotFocus
        'Pop DMS
        ' Focus comes back here from the keypad before Mono activates this form, so its result is
        ' taken now, and the keypad is not opened again.
        If gTag = "DMSGO" Or gTag = "DMSBACK" Then frmGPSMain_Activated(sender, e) : Exit Sub
        If oLatLong.Checked = True Then
            If cbDMS.Checked = True Then
                If IsNothing(formUtilities) Then
                    formUtilities = New frmUtilities
                End If
                gTag = "DMS"
                gLatLongEntry = 1
                formUtilities.Show()
                formUtilities.BringToFront()
            Else
                InputPanel1.Enabled = True
            End If
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub NorthingIn_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NorthingIn.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub EastingIn_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles EastingIn.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Same as NorthingIn_GotFocus, but gLatLongEntry 2 marks the easting (longitude) field as the
    ''' target of the keypad result.
    ''' </summary>
    Private Sub EastingIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EastingIn.GotFocus
        'Pop DMS
        ' Focus comes back here from the keypad before Mono activates this form, so its result is
        ' taken now, and the keypad is not opened again.
        If gTag = "DMSGO" Or gTag = "DMSBACK" Then frmGPSMain_Activated(sender, e) : Exit Sub
        If oLatLong.Checked = True Then
            If cbDMS.Checked = True Then
                If IsNothing(formUtilities) Then
                    formUtilities = New frmUtilities
                End If
                gTag = "DMS"
                gLatLongEntry = 2
                formUtilities.Show()
                formUtilities.BringToFront()
            Else
                InputPanel1.Enabled = True
            End If
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    Private Sub ElevationIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElevationIn.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub ElevationIn_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ElevationIn.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub FCIn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FCIn.GotFocus
        InputPanel1.Enabled = True
    End Sub
    Private Sub FCIn_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FCIn.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores one point from the fEnterPoint panel. The values are staged in gKeep globals,
    ''' converted first from lat/long to job-zone northing and easting when oLatLong is checked, and
    ''' then StoreNewPoint saves them and the map regenerates.
    ''' </summary>
    Private Sub AddSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSave.Click

        Dim dnorth, deast As Double
        Dim iQuad As Integer
        Dim sLat, sLong As String
        Dim aSaveNum As Integer
        Dim aSaveLng As Integer

        ' Empty coordinates become -9999 and an empty elevation -999, so blank fields still pass
        ' the numeric checks. Only the elevation is tested before the branch.
        If NorthingIn.Text = String.Empty Then NorthingIn.Text = "-9999"
        If EastingIn.Text = String.Empty Then EastingIn.Text = "-9999"
        If ElevationIn.Text = String.Empty Then ElevationIn.Text = "-999"
        If IsNumeric(ElevationIn.Text) = False Then
            ShowMessage("Invalid Elevation.", 1)
            Exit Sub
        End If

        'make the following global, then call another routine!
        'These conversions are needed here - they are stored in the callee routine
        'as global variables, and then retrieved in the caller routine!
        gKeepLayer = cmbEnterLayer.SelectedIndex
        If cbWaypoint2.Checked = True Then
            gKeepText = PointNumIn.Text & "[Waypoint]"
        Else
            gKeepText = PointNumIn.Text
        End If

        gKeepX = 0
        gKeepY = 0

        gKeepFromOffsetX = 0
        gKeepFromOffsetY = 0

        gKeepFC = FCIn.Text

        'get IMAGE index
        aSaveNum = ImageIndex
        ' ImageIndex is forced to 0 while the point is built. Every exit after this line puts back
        ' the value saved in aSaveNum.
        ImageIndex = 0

        If oLatLong.Checked = True Then

            'Force user to pick JOB zone to keep conversions in sync.
            'Convert standard lat/long to JOB Zone N/E
            If SPC_ZoneInt = 0 Or formSettings.Combo2.SelectedIndex = 0 Then
                ' A job zone must be chosen both in SPC_ZoneInt and in the settings combo, index 0
                ' counting as none. Otherwise nothing is converted or stored.
                ShowMessage("Select a Job zone.", 1)
                ImageIndex = aSaveNum
                Exit Sub
            Else
                If IsNumeric(NorthingIn.Text) = True Then
                    dnorth = CDbl(NorthingIn.Text)
                Else
                    ShowMessage("Invalid Latitude.", 1)
                    ImageIndex = aSaveNum
                    Exit Sub
                End If
                If IsNumeric(EastingIn.Text) = True Then
                    deast = CDbl(EastingIn.Text)
                Else
                    ShowMessage("Invalid Longitude.", 1)
                    ImageIndex = aSaveNum
                    Exit Sub
                End If
                'should cover all - if DMS user intended, then it will
                'flip to DDD.MMSSSssss technique. Thereafter, all is
                'in an expected format - else assumed to already be in
                'DDD.MMSSssss format
                aSaveLng = afxLng
                ' afxLng is set to 5 only for the DMS conversion and SPCStart, then restored right
                ' after SPCStart.
                afxLng = 5

                ' gLat and gLong keep the values as typed, before the DMS round trip. The
                ' northing/easting branch sets both to 0 instead.
                gLat = dnorth
                gLong = deast

                'Routine did not work for negative lat-longs
                sLat = DMS(dnorth)
                ' Each value goes through DMS and then DMSSymbolsToDec, and the resulting text is
                ' parsed back to a number in DDD.MMSS form.
                sLat = DMSSymbolsToDec(sLat)
                sLong = DMS(deast)
                sLong = DMSSymbolsToDec(sLong)
                dnorth = CDbl(sLat)
                deast = CDbl(sLong)

                IsDDMMSS = True

                Call SPC_Select(formSettings.Combo2.SelectedIndex)

                ' SPCStart takes the zone chosen by SPC_Select just above. The converted
                ' coordinates are read from SPC_n and SPC_e, not from its return value.
                iQuad = SPCStart(1, dnorth, deast, EngMet)
                afxLng = aSaveLng

                'check to see if elevation was entered
                'if not set to zero
                If ElevationIn.Text = String.Empty Then
                    ElevationIn.Text = "0"
                End If

                gKeepN = SPC_n
                gKeepE = SPC_e
                gKeepZ = CDbl(ElevationIn.Text)

            End If

        Else

            ' In northing/easting mode the typed values are stored as they are after the numeric
            ' checks, with no zone conversion.
            If IsNumeric(NorthingIn.Text) = False Then
                ShowMessage("Invalid Northing.", 1)
                ImageIndex = aSaveNum
                Exit Sub
            End If
            If IsNumeric(EastingIn.Text) = False Then
                ShowMessage("Invalid Easting.", 1)
                ImageIndex = aSaveNum
                Exit Sub
            End If
            gKeepN = CDbl(NorthingIn.Text)
            gKeepE = CDbl(EastingIn.Text)
            gKeepZ = CDbl(ElevationIn.Text)
            gLat = 0
            gLong = 0

        End If

        ' The point size and layer are read from the combo text, so both texts must parse with
        ' CLng. A layer text of "03" is stored as "3".
        gKeepFont = "Tahoma"
        gKeepPoints = CLng(cmbSize.GetItemText(Me.cmbSize.Items.Item(Me.cmbSize.SelectedIndex)))

        gKeepLayer = CStr(CLng(cmbEnterLayer.GetItemText(Me.cmbEnterLayer.Items.Item(Me.cmbEnterLayer.SelectedIndex))))

        'SAVE THE POINT
        Call StoreNewPoint()

        'reset values
        PointNumIn.Text = CStr(AutoPointNum)
        ' PointNumIn is refilled from AutoPointNum after StoreNewPoint, ready for the next entry,
        ' and the other fields are emptied.
        NorthingIn.Text = String.Empty
        EastingIn.Text = String.Empty
        ElevationIn.Text = String.Empty
        ' ImageIndex is restored before RegenPoints and RegenLines, so they redraw for the image
        ' being shown.
        ImageIndex = aSaveNum

        'this code will redraw only points on this image!!!
        Call RegenPoints()
        'this code will redraw only lines on this image!!!
        Call RegenLines()

        ' Imported points are drawn again only while MenuItem41 is checked.
        If MenuItem41.Checked = True Then
            PlotImportedPoints()
        End If
    End Sub

    ''' <summary>
    ''' Settings opens without an open job, unlike the layer, line and utility menus below.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        'Settings
        If IsNothing(formSettings) Then
            formSettings = New frmSettings
        End If
        formSettings.Show()
        formSettings.BringToFront()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        If JobIsOpen = False Then
            FlashMessage("Open a Job", True, 1000)
        Else
            'Layer settings
            If IsNothing(formLayers) Then
                formLayers = New frmLayers
            End If
            formLayers.Show()
            formLayers.BringToFront()
        End If
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If JobIsOpen = False Then
            FlashMessage("Open a Job", True, 1000)
        Else
            'Line settings
            If IsNothing(formLineSettings) Then
                formLineSettings = New frmLineSettings
            End If
            formLineSettings.Show()
            formLineSettings.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Utilities reports a closed job through ShowMessage rather than a timed FlashMessage.
    ''' </summary>
    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        If JobIsOpen = False Then
            ShowMessage("Job not open.", 1)
        Else
            If IsNothing(formUtilities) Then
                formUtilities = New frmUtilities
            End If
            formUtilities.Show()
            formUtilities.BringToFront()
        End If
    End Sub

    Private Sub frmGPSMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Every close request is cancelled, so this form never closes from its window. MenuItem10
        ' goes through EndMyApp instead.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' formViewSats is created in Load, so it is shown here without a Nothing check.
    ''' </summary>
    Private Sub MenuItem27_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        'Shows the Satellite info panel
        formViewSats.Show()
        formViewSats.BringToFront()
    End Sub

    ''' <summary>
    ''' The start or stop request travels in gTag and is chosen from the menu's current text. With
    ''' any other text, gTag keeps its old value.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem25.Click

        'Turns on side menu to init GPS
        FlashMessage("Connecting...", True, 0)
        If MenuItem25.Text = "Start GPS" Then
            gTag = "GPSStart"
        ElseIf MenuItem25.Text = "Stop GPS" Then
            gTag = "GPSStop"
        End If
        ' formGPS is shown and hidden at once here, so the request goes to it without the form
        ' staying on screen.
        formGPS.Show()
        formGPS.Hide()
    End Sub

    ''' <summary>
    ''' Shows the same formGPS instance and brings it forward so its settings can be seen.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        formGPS.Show()
        formGPS.BringToFront()
    End Sub
#End Region

End Class
#End Region
