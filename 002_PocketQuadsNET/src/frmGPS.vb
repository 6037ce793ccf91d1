' Drives a GPS receiver through the NmeaParser: the start and stop buttons open and close its
' serial port, and its events fill this form's text fields and the module-level position, fix and
' satellite globals. A valid NMEA status turns on GPSTimer, and each tick sets gDisplayGPS. That
' flag lets the next fix convert to job and image grids and recentre the map, so the heavy work
' runs at most once per tick while the degree display updates on every fix. Other forms request a
' start or stop by setting gTag and then showing this form.
Option Strict Off
Option Explicit On

Public Class frmGPS

    ''' <summary>
    ''' Created in Load, so no parser event reaches the Handles methods below before the form has
    ''' loaded.
    ''' </summary>
    Friend WithEvents objParser As GpsToolsNETcf.NmeaParser

    '------------------------------------------------------------------------------------------------------
    'display version for the user
    '------------------------------------------------------------------------------------------------------
    Private Sub frmGPS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim objLicense As New GpsToolsNETcf.License
        objLicense.LicenseKey = "YOUR-LICENSE-KEY"

        'initialize our GPS parser
        objParser = New GpsToolsNETcf.NmeaParser

        'initialize our combo box and dropdowns
        init_port_baudrate_dd()
        init_grid_dropdown(ddGrid)

        ' Sound1 plays when valid NMEA arrives and Sound2 when the GPS is stopped, each only if
        ' the settings sound box is checked.
        Sound1.SoundLocation = MyPath & "\infbeg.wav"
        Sound2.SoundLocation = MyPath & "\infend.wav"
        Sound3.SoundLocation = MyPath & "\default.wav"

        ' Red means no fix; the fix handler turns it yellow for a type 2 fix and green for a type
        ' 3 fix.
        PB1.BackColor = Color.Red
        bStop.Enabled = True
        bStart.Enabled = True

        ' Combo2 picks the job datum and Combo1 the image datum; the fix handler converts to each
        ' only when its combo has a selection.
        LJobDatum.Text = "Job: " & formSettings.Combo2.Text
        LImageDatum.Text = "Image: " & formSettings.Combo1.Text
    End Sub

    'start gps
    Private Sub bStart_Click(sender As System.Object, e As System.EventArgs) Handles bStart.Click
        ' gConnecting stops a second click from reopening the port while a connection is pending;
        ' it is set only after PortEnabled succeeds, so a failed attempt can be retried.
        If gConnecting = False Then
            lComStatus.Text = "Connecting..."
            Try
                ' The port list puts "Auto" at index 0 and "COMn:" at index n, so the selected
                ' index is the COM number itself, with 0 for automatic lookup.
                objParser.ComPort = CShort(ddPort.SelectedIndex)
                If ddBaudRate.SelectedIndex = 0 Then
                    ' Index 0 is "Auto", passed as baud rate 0; any other item text, e.g. "9600",
                    ' is converted to that integer.
                    objParser.BaudRate = 0
                Else
                    objParser.BaudRate = CType(ddBaudRate.SelectedItem, Integer)
                End If
                objParser.PortEnabled = True
                gConnecting = True
            Catch ex As Exception
                ShowMessage(ex.Message, 1)
            End Try
        End If
        ' A pending start request is cleared even when a connection was already under way, so it
        ' never repeats.
        If gTag = "GPSStart" Then gTag = String.Empty
    End Sub

    'stop gps
    Private Sub bStop_Click(sender As System.Object, e As System.EventArgs) Handles bStop.Click
        Try
            objParser.PortEnabled = False
        Catch ex As Exception
            ShowMessage(ex.Message, 1)
        End Try


        ' The stop path resets all connection state even if disabling the port threw above.
        gConnecting = False
        PB1.BackColor = Color.Red
        formGPSMain.MenuItem25.Text = "Start GPS"

        If formSettings.cbSound.Checked Then
            Sound2.Play()
        End If
        GPSOn = False
        GPSTimer.Enabled = False
        If gTag = "GPSStop" Then gTag = String.Empty
        lComStatus.Text = "GPS Off"
        FlashMessage("", False, 0)
        FlashOverride = False
    End Sub

    Private Sub frmGPS_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The window's X only hides the form, as on the Pocket PC; EndMyApp disposes it.
        e.Cancel = True
        Hide()
    End Sub

    'adjust for receipt of gps location changes
    Private Sub objParser_OnGpsFix(objFix As GpsToolsNETcf.GpsFix) Handles objParser.OnGpsFix
        'get the position we need out of the object
        Dim objPosition As GpsToolsNETcf.Position
        objPosition = objFix.Position

        FlashMessage("", False, 0)
        ' Sets the flag, so later FlashMessage calls see that a fix has arrived.
        FlashOverride = True

        'get our position in decimal degrees
        Dim gLatDeg As Double = objPosition.LatitudeRads * 180 / Math.PI
        ' The parser gives radians; e.g. 0.7 rad * 180 / π ≈ 40.107 degrees.
        Dim gLonDeg As Double = objPosition.LongitudeRads * 180 / Math.PI

        gLat = gLatDeg
        gLong = gLonDeg
        afxLng = 5

        ' Only one set of fields is written, the big-view fields while fBigView covers the form
        ' and the normal fields otherwise.
        If Me.Visible Then
            If (Not fBigView.Visible) Then
                txtLatitude.Text = DMS(gLatDeg)
                txtLongitude.Text = DMS(gLonDeg)
            Else
                tBigLat.Text = DMS(gLatDeg)
                tBigLong.Text = DMS(gLonDeg)
            End If
        End If
        ' Grid conversion and map work run once per timer tick: the tick sets gDisplayGPS and this
        ' clears it, so fixes between ticks only update the degree display.
        If gDisplayGPS Then
            gDisplayGPS = False
            If formSettings.Combo2.SelectedIndex > -1 Then
                IsDDMMSS = False
                ' IsDDMMSS is off only for the duration of the conversion and set back right
                ' after; the longitude is passed with its sign flipped.
                FromWGS84ToJob(gLatDeg, -gLonDeg)
                IsDDMMSS = True

                If Me.Visible Then
                    If (Not fBigView.Visible) Then
                        txtNorthing.Text = FIXStr(GPSNorth, -3)
                        txtEasting.Text = FIXStr(GPSEast, -3)
                    Else
                        tBigNorth.Text = FIXStr(GPSNorth, -3)
                        tBigEast.Text = FIXStr(GPSEast, -3)
                    End If
                End If
                ' Job coordinates are copied out here because GPSNorth and GPSEast are read again
                ' after the image conversion below.
                GPSJobN = GPSNorth
                GPSJobE = GPSEast
            End If

            If formSettings.Combo1.SelectedIndex > -1 Then
                IsDDMMSS = False
                FromWGS84ToImage(gLatDeg, -gLonDeg)
                IsDDMMSS = True
                ' Image coordinates are shown only in the normal view, which has no big-view
                ' fields for them.
                If Me.Visible AndAlso (Not fBigView.Visible) Then
                    tImageN.Text = FIXStr(GPSNorth, -3)
                    tImageE.Text = FIXStr(GPSEast, -3)
                End If
            End If
            'now project onto appropriate projection
            SPC_Select(formSettings.Combo2.SelectedIndex)

            Dim Quad_N As Double, Quad_E As Double

            ' GPSEast and GPSNorth now hold whatever the last conversion left, the image one if
            ' Combo1 has a selection. For EngMet 2 they go to GeoReverseComp unchanged; otherwise
            ' Unit is set to EngMet and CnvtD converts them first.
            If EngMet <> 2 Then
                Unit = EngMet
                GPSEast = CnvtD(GPSEast)
                GPSNorth = CnvtD(GPSNorth)
                Quad_E = GeoReverseCompE(GPSEast)
                Quad_N = GeoReverseCompN(GPSNorth)
            Else
                Quad_E = GeoReverseCompE(GPSEast)
                Quad_N = GeoReverseCompN(GPSNorth)
            End If

            ' The map is recentred only while the centre button is pushed.
            If formGPSMain.btnCenter.Pushed Then
                Dim x As Integer
                Dim y As Integer

                Dim bGPSFindQuad As Boolean
                Dim szQuad As String = CheckQuadLatLong(gLatDeg, gLonDeg)

                ' A sheet is loaded when none is current or when the fix falls in a sheet whose
                ' name differs, ignoring case.
                If CurrentQuad = "" Then
                    bGPSFindQuad = LoadQuadSheet(QuadPath & szQuad & ".pcq")

                    ' Failed loads are counted; on the fourth failure in a row the scale moves 24
                    ' → 100 → 250 → 24 and the count restarts, so a missing sheet at one scale
                    ' leads to a try at the next. A successful load resets the count.
                    If bGPSFindQuad = False Then
                        QuadExistsCount += 1
                        If QuadExistsCount > 3 Then
                            If MapScale = 24 Then
                                MapScale = 100
                            ElseIf MapScale = 100 Then
                                MapScale = 250
                            ElseIf MapScale = 250 Then
                                MapScale = 24
                            End If
                            QuadExistsCount = 0
                        End If
                    Else
                        QuadExistsCount = 0
                    End If
                ElseIf UCase(CurrentQuad) <> UCase(szQuad) Then
                    bGPSFindQuad = LoadQuadSheet(QuadPath & szQuad & ".pcq")

                    If bGPSFindQuad = False Then
                        QuadExistsCount += 1
                        If QuadExistsCount > 3 Then
                            If MapScale = 24 Then
                                MapScale = 100
                            ElseIf MapScale = 100 Then
                                MapScale = 250
                            ElseIf MapScale = 250 Then
                                MapScale = 24
                            End If
                            QuadExistsCount = 0
                        End If
                    Else
                        QuadExistsCount = 0
                    End If
                End If

                ' A slice is reloaded only when the fix falls in a different one from ImageIndex.
                Dim k As Integer = GetGPSQuadSlice(Quad_E, Quad_N)
                If k <> ImageIndex Then LoadImageSlice(k)

                ' The view is clamped to the image. E.g. BackgroundW 240, ImageW 1000: gGameX 100
                ' gives x 0, gGameX 500 gives 500 − 120 = 380, and gGameX 900 (past 760) gives x
                ' 760.
                If gGameX <= BackgroundW Then
                    x = 0
                ElseIf gGameX >= BackgroundW And gGameX <= ImageW - BackgroundW Then
                    x = CType(Math.Round(gGameX - (BackgroundW / 2)), Integer)
                Else
                    x = CType(Math.Round(ImageW - BackgroundW), Integer)
                End If


                If gGameY <= BackgroundH Then
                    y = 0
                ElseIf gGameY >= BackgroundH And gGameY <= ImageH - BackgroundH Then
                    y = CType(Math.Round(gGameY - (BackgroundH / 2)), Integer)
                Else
                    y = CType(Math.Round(ImageH - BackgroundH), Integer)
                End If
                ' Final clamps keep the view's far edge inside the image whichever branch above
                ' chose the offset.
                If y + BackgroundH > ImageH Then y = CType(Math.Round(ImageH - BackgroundH), Integer)

                If x + BackgroundW > ImageW Then x = CType(Math.Round(ImageW - BackgroundW), Integer)

                formGPSMain.Game1.DrawBackgroundScrollSetOffsets(x, y)

                ' The sprite is placed relative to the scrolled view; with gGameX 500 and x 380 it
                ' sits at 500 − 380 − 8 = 112.
                sprX.X = CInt(gGameX - x - 8)
                sprX.Y = CInt(gGameY - y - 7)

                '******************DRAW BREAD CRUMBS FOR NavPad1***************************
                If formLineSettings.cbBreadCrumbs.Checked Then
                    ' Bread crumbs use image coordinates, not view coordinates, so they stay put
                    ' as the view scrolls.
                    BreadX = CType(gGameX, Integer)
                    BreadY = CType(gGameY, Integer)

                    DrawBreadCrumbs()
                End If
            End If

        End If


        ' Stakeout and recording run on every fix, not only on timer ticks.
        If IsStaking Then ShowStakeout()
        If objFix.FixType = 3 Then
            PB1.BackColor = Color.Green
            Unit = 2 'always have to display in SWFT
            ' The altitude is converted with Unit forced to 2 just above, so it is not shown in
            ' the job's unit.
            Dim fAlt As Double = CnvtD(objPosition.Altitude(1))
            GPSElevation = fAlt
            If Not fBigView.Visible Then
                tGeoidZ.Text = FIXStr(fAlt, -3)
            Else
                tBigElev.Text = FIXStr(fAlt, -3)
            End If
        ElseIf objFix.FixType = 2 Then
            PB1.BackColor = Color.Yellow
            ' −999 marks the elevation as unknown for a horizontal-only fix; other fix types leave
            ' the colour and elevation unchanged.
            GPSElevation = -999
            'horizontal only fix
        End If

        If IsRecording Then RecordPoint()

        ' Each event object is disposed once this handler is done with it, as the other handlers
        ' also do.
        objFix.Dispose()
        objPosition.Dispose()
    End Sub

    'get movement data for information display
    Private Sub objParser_OnMovement(objMove As GpsToolsNETcf.Movement) Handles objParser.OnMovement
        'heading and magnetic variation heading
        If Not cbMPH.Checked Then
            ' Speed unit 2 is shown unless cbMPH is checked, in which case unit 3 is shown.
            txtSpeed.Text = FIXStr(objMove.Speed(2), -1)
        Else
            '* otherwise, display it in MPH */
            txtSpeed.Text = FIXStr(objMove.Speed(3), -1)
        End If
        txtHeading.Text = CStr(objMove.Heading)
        txtMagneticVariation.Text = CStr(objMove.MagneticVariation)

        objMove.Dispose()
    End Sub

    'Get satellites info
    Private Sub objParser_OnSatellites(objSatellites As GpsToolsNETcf.Satellites) Handles objParser.OnSatellites
        ' Only satellites with a nonzero SNR are counted; with none reported the loop is skipped
        ' and the label reads "0 Sats...".
        Dim sat_cnt As Integer = 0
        Dim nSatCount As Short = objSatellites.Count
        Dim i As Short
        ' Items are numbered from 1, and the SatAz, SatElev, SatID and SatSNR arrays use the same
        ' index.
        For i = 1 To nSatCount
            Dim objSatellite As GpsToolsNETcf.Satellite
            objSatellite = objSatellites.Item(i)
            'get the satellite SNR
            If objSatellite.SNR <> 0 Then
                sat_cnt += 1
                SatAz(i) = objSatellite.Azimuth
                SatElev(i) = objSatellite.Elevation
                SatID(i) = objSatellite.ID
                SatSNR(i) = objSatellite.SNR

                ' A tracked satellite is drawn from the arrays just filled; an untracked one is
                ' cleared in slot i with zero values.
                modSATS.ShowSats(i)

            Else
                modSATS.ChangeSAT(i, 0, 0, False)

            End If
            objSatellite.Dispose()
        Next i
        FlashMessage(sat_cnt & " Sats...", True, 0)
        objSatellites.Dispose()

        ' MaxSats holds the number of tracked satellites, not the number reported.
        MaxSats = sat_cnt

    End Sub

    'Com Status
    Private Sub objParser_OnComStatus(objComStatus As GpsToolsNETcf.ComStatus) Handles objParser.OnComStatus
        Dim fValidNmea As Boolean = objComStatus.ValidNmea
        ' Only valid NMEA marks the GPS as on and starts GPSTimer, so grid conversion and map work
        ' begin only after real data arrives.
        If fValidNmea Then
            If formSettings.cbSound.Checked Then
                Sound1.Play()
            End If
            formGPSMain.MenuItem25.Text = "Stop GPS"
            GPSOn = True
            GPSTimer.Enabled = True
            lComStatus.Text = "GPS Success!"
            FlashMessage("Connected!", True, 0)
        Else
            lComStatus.Text = "Trying to connect..."

        End If
        objComStatus.Dispose()
    End Sub

    'DEBUG tracking the count as a sentence is parsed
    Private Sub objParser_Generic(objSentence As GpsToolsNETcf.NmeaSentence) Handles objParser.Generic
        ' Counts every parsed sentence; lCnt must already hold an integer string, since its text
        ' is parsed back on each sentence.
        lCnt.Text = CStr(CInt(lCnt.Text) + 1)

        objSentence.Dispose()
    End Sub


    Private Sub init_grid_dropdown(ByRef dd As System.Windows.Forms.ComboBox)

        'define possible grids users can select
        dd.Items.Add("No Grid")
        ' Both "-" entries still take an index, so every later grid's SelectedIndex counts them.
        dd.Items.Add("UTM North")
        dd.Items.Add("UTM South")
        dd.Items.Add("British Grid")
        dd.Items.Add("Irish Grid")
        dd.Items.Add("Irish Grid ITM")
        dd.Items.Add("Swedish Grid")
        dd.Items.Add("Swiss Grid")
        dd.Items.Add("Swiss Grid Lv95")
        dd.Items.Add("Finnish Grid Zone1")
        dd.Items.Add("Finnish Grid Zone2")
        dd.Items.Add("Finnish Grid Zone3")
        dd.Items.Add("Finnish Grid Zone4")
        dd.Items.Add("UTM ETRS 89")
        dd.Items.Add("Luxembourg (LUREF)")
        dd.Items.Add("Australian Map Grid")
        dd.Items.Add("Map Grid of Australia")
        dd.Items.Add("Austrain Grid M28")
        dd.Items.Add("Austrain Grid M31")
        dd.Items.Add("Austrain Grid M34")
        dd.Items.Add("New Zealand 2000")
        dd.Items.Add("New Zealand 1972")
        dd.Items.Add("Belgium Grid")
        dd.Items.Add("French Grid Zone 1")
        dd.Items.Add("French Grid Zone 2")
        dd.Items.Add("French Grid Zone 3")
        dd.Items.Add("French Grid Zone 4")
        dd.Items.Add("French Grid Lambert 93")
        dd.Items.Add("UTM ED 50")
        dd.Items.Add("DHDN (Germany)")
        dd.Items.Add("-") 'ed50baden
        dd.Items.Add("-") 'dhdnbaden
        dd.Items.Add("UTM NAD 27")
        dd.Items.Add("UTM NAD 83")
        dd.Items.Add("RD / Amersfoort")
        dd.Items.Add("Italian Grid Zone 1")
        dd.Items.Add("Italian Grid Zone 2")
        dd.Items.Add("Norwegian Grid Zone 1")
        dd.Items.Add("Norwegian Grid Zone 2")
        dd.Items.Add("Norwegian Grid Zone 3")
        dd.Items.Add("Norwegian Grid Zone 4")
        dd.Items.Add("Norwegian Grid Zone 5")
        dd.Items.Add("Norwegian Grid Zone 6")
        dd.Items.Add("Norwegian Grid Zone 7")
        dd.Items.Add("Norwegian Grid Zone 8")

        ' Index 1 makes "UTM North" the default grid.
        dd.SelectedIndex = 1

    End Sub

    ' initialize comboboxes
    Private Sub init_port_baudrate_dd()

        'define possible ports and baud rates users can select
        ddPort.Items.Add("Auto")
        ' Port n goes in at index n, after "Auto" at index 0, which bStart_Click relies on.
        Dim port_cnt As Short
        For port_cnt = 1 To 9
            ddPort.Items.Add(("COM" & port_cnt & ":"))
        Next port_cnt
        'set the default to "Auto" (i.e. "automatic lookup")
        ddPort.SelectedIndex = 0

        'define possible ports and baud rates users can select
        ddBaudRate.Items.Add("Auto")
        ' Any entry after index 0 must be an integer string, since bStart_Click converts the
        ' selected text into the baud rate.
        ddBaudRate.Items.Add("4800")
        ddBaudRate.Items.Add("9600")
        ddBaudRate.Items.Add("19200")
        ddBaudRate.Items.Add("14400")
        ddBaudRate.Items.Add("38400")
        ddBaudRate.Items.Add("57600")

        'set the default to "Auto" (i.e. "automatic lookup")
        ddBaudRate.SelectedIndex = 0

    End Sub

    Private Sub cBigView_Click(sender As System.Object, e As System.EventArgs) Handles cBigView.Click

        ' The big view is set to cover the form from its top-left corner, so while it is visible
        ' the fix handler writes to its fields instead.
        fBigView.Top = 0
        fBigView.Left = 0
        fBigView.Height = 248
        fBigView.Width = 240
        fBigView.Visible = True
        fBigView.BringToFront()

    End Sub

    Private Sub cSmallView_Click(sender As System.Object, e As System.EventArgs) Handles cSmallView.Click
        ' Hiding the big view sends fix updates back to the normal fields.
        fBigView.Visible = False
    End Sub

    Private Sub frmGPS_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated, MyBase.VisibleChanged

        ' Repeats the Load labels so datum changes made in settings show each time the form is
        ' activated or its visibility changes.
        LJobDatum.Text = "Job: " & formSettings.Combo2.Text
        LImageDatum.Text = "Image: " & formSettings.Combo1.Text


        ' Other forms request a start or stop through gTag, then show and hide this form. Showing
        ' runs the request, since Mono activates a form only later, if at all. Both handlers clear
        ' the tag so the request runs once.
        If gTag = "GPSStart" Then
            bStart_Click(sender, e)
        ElseIf gTag = "GPSStop" Then
            bStop_Click(sender, e)
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The form hides itself first, so its Deactivate handler sees Visible false and leaves the
        ' sky view in front.
        Me.Hide()
        formViewSats.Show()
        formViewSats.BringToFront()


    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Does the same as Button1, opening the sky view in front of the main form.
        Me.Hide()
        formViewSats.Show()
        formViewSats.BringToFront()
    End Sub

    Private Sub GPSTimer_Tick(sender As System.Object, e As System.EventArgs) Handles GPSTimer.Tick
        ' Lets the next fix run the grid conversion and map update once; the fix handler clears
        ' the flag again.
        gDisplayGPS = True


    End Sub

    ''' <summary>
    ''' Leaving this form while it shows brings the main form back to the front.
    ''' </summary>
    Private Sub frmGPS_Deactivate(sender As Object, e As System.EventArgs) Handles MyBase.Deactivate
        ' Hidden for the sky view, the window leaves that one in front.
        If Not Visible Then Exit Sub
        ' Brings the main map back whenever focus leaves this form while it is still shown.
        formGPSMain.Show()
        formGPSMain.BringToFront()

    End Sub
End Class
