' Handles the map side of the main GPS form: zooming and panning the background image held by
' Game1, turning taps on the map into job coordinates, and sending each tap to point search, tap
' distance, text annotation or line drawing, depending on the mode flags and toolbar buttons that
' are set. It also runs a file-driven GPS test on a timer, picks colours and fonts for
' annotations, sets the map scale and starts or stops track recording. Much of the state lives in
' form-wide fields such as gKeep*, Inverse, DrawLines, IsScrolling and IsRecording, which one
' event sets and a later event reads. Events therefore depend on their order: a tap in text mode
' stores the tap position and scroll offset that cDisplay_Click later uses to place the text, and
' the first tap of a line or a distance only records a start that the next tap completes.
Imports DaltaDex
Imports System.Threading
Imports System.Math
Imports System.IO
Imports System.Drawing
Imports OpenNETCF.IO
Imports OpenNETCF.IO.Ports
Imports Microsoft.WindowsCE.Forms
Imports System.Runtime.InteropServices
Imports System.Resources
Imports InTheHand.Data.Adoce
Imports GpsToolsNETcf
Imports System.Data.Common

Partial Public Class frmGPSMain
    Inherits System.Windows.Forms.Form

#Region "GPS Cursor on Map"
    ''' <summary>
    ''' Builds the position marker sprite from m_bmStar with the numeric Load arguments as they
    ''' stand, places it at 0,0 and marks it active, then registers it with Game1 so that Game1
    ''' draws it.
    ''' </summary>
    Private Sub InitGPSSprite()
        sprX = New ASprite.Sprite
        With sprX
            .Load(m_bmStar, 0, 0, 2, 16, 15, 2)
            .FrameSpeed = 1
            .X = 0
            .Y = 0
            .IsActive = True
        End With
        Game1.SpriteAdd(sprX)
    End Sub
#End Region

#Region "Zoom"

    ''' <summary>
    ''' Every zoom handler first resets the scroll offsets to 0,0, so after any zoom change the view
    ''' starts at the top-left of the image instead of keeping the old offset. This one fits the
    ''' image to the window.
    ''' </summary>
    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoomFitWindow()
    End Sub
    ''' <summary>
    ''' The remaining zoom items differ only in the percentage they pass: 25, 50, 75, 100, 150, 200
    ''' and 300.
    ''' </summary>
    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(25)

    End Sub
    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(50)
    End Sub
    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(75)
    End Sub
    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(100)
    End Sub
    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(150)

    End Sub
    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(200)
    End Sub
    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click

        Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Game1.DrawBackgroundZoom(300)
    End Sub

#End Region

#Region "GPS Test"
    ''' <summary>
    ''' Toggles GPS test mode. Starting it asks the user and opens the test file, and only when
    ''' OpenGPSTestFile returns True are the menu check, the test timer and GPSOn set. Stopping it
    ''' disables both timers, clears the flags and closes the reader and the stream.
    ''' </summary>
    Private Sub MenuItem29_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem29.Click
        Dim MB As Integer

        If GPSTest = False Then

            ' ShowMessage is called with style 3, and its result is compared against vbYes.
            MB = ShowMessage("The GPS test function will" & vbCrLf & _
                            "run the Pocket Quads routines" & vbCrLf & _
                            "with your test data." & vbCrLf & _
                            "The filename must be GPSTest.txt" & vbCrLf & _
                            "in \My Documents\.The format is Lat,Long:" & vbCrLf & _
                            "in Decimal Degrees." & vbCrLf & _
                            "Run Data?", 3)

            If MB = vbYes Then
                GPSTest = OpenGPSTestFile()
                ' If the file cannot be opened, GPSTest stays False, so the next click of this
                ' item goes through the start branch again.
                If GPSTest = False Then
                    Exit Sub
                End If
                MenuItem29.Checked = True
                GPSTestTimer.Enabled = True
                GPSOn = True
            End If

        Else

            ' The test timer is disabled before the reader is closed, so no further tick reads
            ' from the file after this point.
            GPSTestTimer.Enabled = False
            formGPS.GPSTimer.Enabled = False
            GPSTest = False
            MenuItem29.Checked = False
            ' File already open
            On Error Resume Next
            ' Because errors are resumed, GPSOn is still reset even if closing the reader or the
            ' stream fails.
            srGPSTest.Close()
            fsGPSTest.Close()
            GPSOn = False
            On Error GoTo 0
        End If
    End Sub

    ''' <summary>
    ''' Each tick calls GPSTestEvent once. The rate is GPSTestTimer's interval, which this code does
    ''' not set.
    ''' </summary>
    Private Sub GPSTestTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles GPSTestTimer.Tick

        ' Use a timer to read the TestGPS File, this will produce new
        ' Lat and Long results to simulate new location data from a
        ' GPS input or Bluetooth
        GPSTestEvent()
    End Sub
#End Region

    Private Sub cCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cCancel.Click
        ' Hides the annotation panel without drawing or storing anything.
        fAnnotate.Visible = False
    End Sub

    Private Sub tUserText_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tUserText.GotFocus
        ' The input panel is on only while tUserText has the focus, and LostFocus turns it off
        ' again. All existing text is selected so that typing replaces the suggested AutoPointNum.
        InputPanel1.Enabled = True
        ' this just prevents an error if there is no text in tUserText
        On Error Resume Next
        If Len(tUserText.Text) > 0 Then
            tUserText.SelectionStart = 0
            tUserText.SelectionLength = Len(tUserText.Text)
        End If
        On Error GoTo 0
    End Sub

    Private Sub tUserText_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tUserText.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Central tap handler. A release that ends a pan drag is consumed first, and with no job open
    ''' nothing else happens. After that the first matching mode wins: MenuItem42 (tap data),
    ''' TapEdit, TapDist, and then, when btn4Dir is not pushed and an image is loaded, TapSearch,
    ''' text, or line drawing.
    ''' </summary>
    Private Sub Game1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Game1.MouseUp
        Dim xx As Integer
        Dim yy As Integer
        Dim xa As Integer
        Dim ya As Integer
        Dim Laz As Double
        Dim answer As Boolean

        xx = e.X
        yy = e.Y

        ' Game1_MouseMove sets IsScrolling during a pan drag. Clearing it here ends the drag and
        ' keeps the release from also counting as a tap.
        If IsScrolling Then
            IsScrolling = False
            Exit Sub
        End If

        If JobIsOpen = False Then
            FlashMessage("Open a Job to Annotate.", True, 2000)
            Exit Sub
        End If

        If MenuItem42.Checked = True Then

            ' Every mode below repeats the same steps: tap pixel plus the current scroll offset
            ' plus AddX/AddY, then GeoCompN/GeoCompE, RevCnvt with Unit=2, and FromImageToJob,
            ' with the result read back from SPC_n/SPC_e. Changing one copy without the others
            ' would make the modes disagree.
            gKeepX = xx
            gKeepY = yy
            Game1.DrawBackgroundScrollGetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
            xa = AddX()
            ya = AddY()
            ' The screen Y feeds the north value and the screen X feeds the east value.
            gKeepClickN = GeoCompN(gKeepY + gKeepFromOffsetY + ya)
            gKeepClickE = GeoCompE(gKeepX + gKeepFromOffsetX + xa)

            Unit = 2
            gKeepClickN = RevCnvt(gKeepClickN)
            gKeepClickE = RevCnvt(gKeepClickE)
            ' IsDDMMSS is True only around the FromImageToJob call and is cleared as soon as SPC_n
            ' and SPC_e have been copied.
            IsDDMMSS = True
            FromImageToJob(gKeepClickN, gKeepClickE, False)
            gKeepClickN = SPC_n
            gKeepClickE = SPC_e
            IsDDMMSS = False

            LTapDataNorth.Text = FIXStr(gKeepClickN, -3)
            LTapDataEast.Text = FIXStr(gKeepClickE, -3)

            ' The latitude and longitude labels read SPC_lat and SPC_long after SPCStart is called
            ' with the job north and east.
            Call SPCStart(2, gKeepClickN, gKeepClickE, EngMet)
            LTapDataLat.Text = DMS(SPC_lat)
            LTapDataLong.Text = DMS(SPC_long)


        ElseIf TapEdit = True Then
            gKeepX = xx
            gKeepY = yy
            Game1.DrawBackgroundScrollGetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
            xa = AddX()
            ya = AddY()
            gKeepClickN = GeoCompN(gKeepY + gKeepFromOffsetY + ya)
            gKeepClickE = GeoCompE(gKeepX + gKeepFromOffsetX + xa)

            Unit = 2
            gKeepClickN = RevCnvt(gKeepClickN)
            gKeepClickE = RevCnvt(gKeepClickE)
            IsDDMMSS = True
            FromImageToJob(gKeepClickN, gKeepClickE, False)
            gKeepClickN = SPC_n
            gKeepClickE = SPC_e
            IsDDMMSS = False

            ' In TapEdit mode the tap is only converted and handed to FindPointByNE(2); its return
            ' value is not used.
            FindPointByNE(2)

        ElseIf TapDist = True Then

            ' Distance and Direction Between two Coordinates

            gKeepX = xx
            gKeepY = yy
            ' Tap distance uses Inverse as a two-step state, where False means no From point is
            ' held yet.
            Game1.DrawBackgroundScrollGetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
            xa = AddX()
            ya = AddY()
            gKeepClickN = GeoCompN(gKeepY + gKeepFromOffsetY + ya)
            gKeepClickE = GeoCompE(gKeepX + gKeepFromOffsetX + xa)

            Unit = 2
            gKeepClickN = RevCnvt(gKeepClickN)
            gKeepClickE = RevCnvt(gKeepClickE)
            IsDDMMSS = True
            FromImageToJob(gKeepClickN, gKeepClickE, False)
            gKeepClickN = SPC_n
            gKeepClickE = SPC_e
            IsDDMMSS = False

            'Get the To point
            If cbSearchFile.Checked = True Then
                ' The stored points are searched only when cbSearchFile is checked. Otherwise
                ' answer is False and the raw tap coordinates are used.
                answer = FindPointByNE(3)
            Else
                answer = False
            End If

            If Not answer Then
                ' With no matching point, the first tap becomes the From point and the handler
                ' exits. The next tap becomes the To point, gets a red dot, and falls through to
                ' the calculation.
                If Inverse = False Then
                    Inverse = True
                    InvFromN = gKeepClickN
                    InvFromE = gKeepClickE
                    InvFromWP = "Tap"
                    LNote.Text = InvFromWP
                    Exit Sub
                Else
                    InvToN = gKeepClickN
                    InvToE = gKeepClickE
                    InvToWP = "Tap"
                    ' Draw Red Dot at this point.
                    ShowDot(RGB(255, 0, 0))

                End If


            Else
                ' When FindPointByNE(3) returned True, this code sets no From or To coordinates
                ' itself. On the first tap it only sets Inverse and shows InvFromWP. On later taps
                ' it goes straight to the calculation with whatever InvFrom and InvTo hold.
                If Inverse = False Then
                    Inverse = True
                    LNote.Text = InvFromWP
                    Exit Sub
                End If
            End If

            ' az receives From then To. Its result is shown in degrees-minutes-seconds and passed
            ' to AtoB, while LDistance shows gDist. afxLng is 0 while these labels are formatted
            ' and is set to 5 afterwards.
            Laz = az(InvFromN, InvFromE, InvToN, InvToE)
            afxLng = 0
            LAzimuth.Text = DMS(Laz)
            LDistance.Text = FIXStr(gDist, -3)
            LBearing.Text = AtoB(Laz)
            LNote.Text = InvFromWP & " to " & InvToWP
            ' With cbHoldFirst unchecked, the To point becomes the next From point, so taps A, B,
            ' C give A to B and then B to C. With it checked, A stays fixed, giving A to B and
            ' then A to C.
            If cbHoldFirst.Checked = False Then
                InvFromN = InvToN
                InvFromE = InvToE
                InvFromWP = InvToWP
            End If

            afxLng = 5
        ElseIf btn4Dir.Pushed = False Then

            ' An empty ImageNameClipped means no map image is loaded, and the tap is ignored.
            If ImageNameClipped <> "" Then

                If TapSearch = True Then
                    ' Convert the TAP to Grid North
                    ' Display the Geo Points in the
                    ' .pcg file have have been loaded
                    ' to memory

                    gKeepX = xx
                    gKeepY = yy
                    Game1.DrawBackgroundScrollGetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
                    xa = AddX()
                    ya = AddY()
                    gKeepClickN = GeoCompN(gKeepY + gKeepFromOffsetY + ya)
                    gKeepClickE = GeoCompE(gKeepX + gKeepFromOffsetX + xa)
                    Unit = 2
                    gKeepClickN = RevCnvt(gKeepClickN)
                    gKeepClickE = RevCnvt(gKeepClickE)
                    IsDDMMSS = True
                    FromImageToJob(gKeepClickN, gKeepClickE, False)
                    gKeepClickN = SPC_n
                    gKeepClickE = SPC_e
                    IsDDMMSS = False

                    ' TapSearch passes mode 1 to FindPointByNE after the same tap conversion.
                    FindPointByNE(1)


                ElseIf btnText.Pushed = True Then

                    ' Convert the TAP to Grid North
                    ' Display the Geo Points in the
                    ' .pcg file have have been loaded
                    ' to memory

                    gKeepX = xx 'Screen Coords
                    gKeepY = yy
                    ' Text mode also keeps the GPS north, east and elevation as they are at the
                    ' moment of the tap, next to the tapped position.
                    gKeepN = GPSJobN 'Gps Grid North
                    gKeepE = GPSJobE 'Gps Grid East
                    gKeepZ = GPSElevation 'Gps Elev

                    Game1.DrawBackgroundScrollGetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
                    xa = AddX()
                    ya = AddY()
                    gKeepClickN = GeoCompN(gKeepY + gKeepFromOffsetY + ya)
                    gKeepClickE = GeoCompE(gKeepX + gKeepFromOffsetX + xa)

                    Unit = 2
                    gKeepClickN = RevCnvt(gKeepClickN) 'Display Coords
                    gKeepClickE = RevCnvt(gKeepClickE)

                    IsDDMMSS = True
                    FromImageToJob(gKeepClickN, gKeepClickE, False)
                    gKeepClickN = SPC_n 'Grid Coords Feet or Meters
                    gKeepClickE = SPC_e
                    IsDDMMSS = False

                    ' Display current Coords
                    LNorth.Text = FIXStr(gKeepClickN, -3) & " N"
                    LEast.Text = FIXStr(gKeepClickE, -3) & " E"

                    ' The panel opens with tUserText set to AutoPointNum. Focusing it triggers
                    ' GotFocus, which selects that text and enables the input panel.
                    fAnnotate.Visible = True
                    fAnnotate.BringToFront()
                    tUserText.Text = AutoPointNum
                    tUserText.Focus()

                Else

                    ' Line mode. The first tap records a start point and the scroll offset at that
                    ' moment. Each later tap draws from the start to itself, with both ends in
                    ' image coordinates (tap plus the offset of its own time), so panning between
                    ' taps does not shift the line. For example, a start at (10,20) with offset
                    ' (100,0) and an end at (30,40) with offset (0,50) give a line from (110,20)
                    ' to (30,90).
                    gKeepX = xx
                    gKeepY = yy
                    Game1.DrawSetDrawColor(gKeepRed, gKeepGreen, gKeepBlue)
                    Game1.DrawBackgroundScrollGetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
                    If DrawLines = False Then
                        DrawLines = True
                        LineX1 = gKeepX
                        LineY1 = gKeepY
                        LineOffX1 = gKeepFromOffsetX
                        LineOffY1 = gKeepFromOffsetY
                    Else
                        LineX2 = gKeepX
                        LineY2 = gKeepY
                        LineOffX2 = gKeepFromOffsetX
                        LineOffY2 = gKeepFromOffsetY

                        ' Draw the Line
                        Game1.DrawBackgroundScrollSetOffsets(0, 0)
                        ' DrawLine receives image coordinates, so the offsets are zeroed for the
                        ' call and set back to the tap-time offset straight after it.
                        Game1.DrawLine(LineX1 + LineOffX1, LineY1 + LineOffY1, LineX2 + LineOffX2, LineY2 + LineOffY2, gKeepLineWidth, True)
                        Game1.DrawBackgroundScrollSetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)
                        StoreNewLine()

                        ' Reset in Preperation to draw next line
                        SetLineColor()

                        ' The end point becomes the next start point, so successive taps form a
                        ' connected chain. No code here sets DrawLines back to False.
                        LineX1 = gKeepX
                        LineY1 = gKeepY
                        LineOffX1 = gKeepFromOffsetX
                        LineOffY1 = gKeepFromOffsetY

                        formGPSMain.BringToFront()
                        formGPSMain.Focus()

                    End If

                End If

            End If
        End If

    End Sub

    Private Sub cColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cColor.Click
        ' The dialog's Color is read whatever ShowDialog returns.
        ColorDialog1.ShowDialog()

        tUserText.ForeColor = ColorDialog1.Color
        ' The text colour is kept both as one ARGB integer and as separate R, G and B parts. The
        ' parts are what Game1 is given.
        gKeepTextColor = ColorDialog1.Color.ToArgb
        gKeepTextRed = ColorDialog1.Color.R
        gKeepTextGreen = ColorDialog1.Color.G
        gKeepTextBlue = ColorDialog1.Color.B

        formGPSMain.Game1.DrawSetTextColor(gKeepTextRed, gKeepTextGreen, gKeepTextBlue)

    End Sub

    ''' <summary>
    ''' Applies the panel's font settings, hides the panel, draws the text next to the tapped point
    ''' and stores it.
    ''' </summary>
    Private Sub cDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cDisplay.Click

        gKeepFont = "Tahoma"
        ' cmbSize must have a selected item, because its text is read by SelectedIndex and
        ' converted with CLng.
        gKeepPoints = CLng(cmbSize.GetItemText(cmbSize.Items(cmbSize.SelectedIndex)))
        gKeepWeight = cbBold.Checked
        gKeepItalic = cbItalic.Checked
        gKeepUnderline = cbUnderline.Checked
        gKeepStrikeOut = cbStrikeout.Checked

        SetFont()

        fAnnotate.Visible = False
        If cbWaypoint.Checked And InStr(tUserText.Text, "[Waypoint]") = 0 Then
            ' Only insert 1 Waypoint symbol or it will keep adding
            ' them on top of each other when changed fonts
            tUserText.Text = tUserText.Text + "[Waypoint]"
        End If

        ' gKeepText keeps the [Waypoint] marker. The marker is then removed from the text box, so
        ' the text drawn on the map does not show it.
        gKeepText = tUserText.Text
        Game1.DrawBackgroundScrollSetOffsets(0, 0)

        ' Show Crosshairs
        ShowCross()

        tUserText.Text = Replace(tUserText.Text, "[Waypoint]", "")
        ' The text is placed 15 pixels right of and 15 pixels above the tap in image coordinates,
        ' using the offset saved at tap time. A tap at (40,60) with offset (200,100) gives
        ' (255,145). Afterwards the offset is restored to that tap-time value, not to whatever
        ' view is current.
        Game1.DrawText(tUserText.Text, gKeepX + gKeepFromOffsetX + 15, _
                gKeepY + gKeepFromOffsetY - 15, True)
        Game1.DrawBackgroundScrollSetOffsets(gKeepFromOffsetX, gKeepFromOffsetY)

        ' The layer is read before StoreNewPoint runs, together with the other gKeep values set
        ' above.
        gKeepLayer = cmbTextLayer.GetItemText(cmbTextLayer.SelectedItem)

        StoreNewPoint()

    End Sub

    Private Sub tUserText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles tUserText.KeyPress
        ' If 13 = UNICODE value for the 
        ' enter key
        Dim KeyAscii As Integer
        ' A character code of 13 is a carriage return. Marking it handled keeps it out of the text
        ' box, and Enter then acts like the Display button.
        KeyAscii = AscW(e.KeyChar)
        If (KeyAscii = 13) Then
            e.Handled = True
            cDisplay_Click(sender, e)

        End If
    End Sub

    Private Sub FlashTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles FlashTimer.Tick
        ' One-shot timer: it disables itself first and then clears the flashed message.
        FlashTimer.Enabled = False
        FlashMessage("", False, 0)
    End Sub

    Private Sub cmbText_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbText.SelectedIndexChanged
        ' If a defalult text is set in the combo drop
        ' down then set the Text Box= the selected Item 
        If cmbText.Text <> String.Empty Then
            ' An empty selection leaves the typed text as it is.
            tUserText.Text = cmbText.Text
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Picks the line colour the same way cColor picks the text colour, shows it in PB1 and
        ' sets it as Game1's draw colour. The dialog result is not checked.
        ColorDialog2.ShowDialog()

        PB1.BackColor = ColorDialog2.Color
        gKeepLineColor = ColorDialog2.Color.ToArgb
        gKeepRed = ColorDialog2.Color.R
        gKeepGreen = ColorDialog2.Color.G
        gKeepBlue = ColorDialog2.Color.B

        formGPSMain.Game1.DrawSetDrawColor(gKeepRed, gKeepGreen, gKeepBlue)

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Clears the tap distance state, then redraws points, imported points and lines. The
        ' scroll offsets read first are set back afterwards, so the view ends where it was.
        Inverse = False
        InvFromWP = String.Empty
        InvToWP = String.Empty
        LNote.Text = String.Empty

        Dim Y, X As Long
        formGPSMain.Game1.DrawBackgroundScrollGetOffsets(X, Y)
        RegenPoints()
        PlotImportedPoints()
        RegenLines()
        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(X, Y)


        FlashMessage("Done.", True, 1000)
    End Sub

#Region "Tap Distance"
    Private Sub MenuItem19_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem19.Click
        ' Tap Distance
        TapDist = Not TapDist
        MenuItem19.Checked = Not MenuItem19.Checked

        If TapDist = True Then
            fTapDistance.Top = 0
            fTapDistance.Left = 0
            fTapDistance.Visible = True
            fTapDistance.BringToFront()
        Else
            fTapDistance.Visible = False
        End If

    End Sub

    Private Sub fTapDistance_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fTapDistance.MouseDown
        ' e.X and e.Y are relative to fTapDistance. The press point is kept for the move handler.
        FrameX = e.X
        FrameY = e.Y
        FrameMove = True
    End Sub

    Private Sub fTapDistance_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fTapDistance.MouseMove
        If FrameMove Then
            ' The panel moves by twice the pointer's distance from the press point on every move
            ' event while the press lasts.
            fTapDistance.Top += 2 * (e.Y - FrameY)
            fTapDistance.Left += 2 * (e.X - FrameX)
        End If
    End Sub

    Private Sub fTapDistance_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fTapDistance.MouseUp
        FrameMove = False
    End Sub

#End Region


#Region "GPS Mouse Click"

    Private Sub Game1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Game1.MouseMove

        ' A mouse also moves with no button held; only a drag pans.
        If ImageNameClipped = "" Or e.Button = MouseButtons.None Then Exit Sub

        ' While btn4Dir is pushed, the first move starts a drag by storing the current offset plus
        ' the pointer position in ScrollStart. Later moves set the offset to ScrollStart minus the
        ' pointer. For example, offset (100,50) with the drag starting at (20,30) gives (120,80),
        ' and moving to (0,10) gives offset (120,70).
        If btn4Dir.Pushed Then
            ' Scroll using the stylus
            If IsScrolling = True Then
                Dim xx As Long
                Dim yy As Long

                ' Each axis whose result would be negative is held at 0.
                If (ScrollStartX - e.X < 0) And (ScrollStartY - e.Y < 0) Then
                    xx = 0
                    yy = 0

                ElseIf (ScrollStartX - e.X < 0) Then
                    xx = 0
                    yy = ScrollStartY - e.Y
                ElseIf (ScrollStartY - e.Y < 0) Then
                    xx = ScrollStartX - e.X
                    yy = 0
                Else
                    xx = ScrollStartX - e.X
                    yy = ScrollStartY - e.Y
                End If
                ' If the views approaches the edge of the map
                ' we should stop the scroll on that edge
                ' i.e Do No let the scroll finger go beyond
                ' the edge of the map
                If xx + BackgroundW > ImageW And yy + BackgroundH > ImageH Then

                    Game1.DrawBackgroundScrollSetOffsets(ImageW - BackgroundW, ImageH - BackgroundH)

                ElseIf xx + BackgroundW > ImageW Then
                    ' hit right side, keep y
                    Game1.DrawBackgroundScrollSetOffsets(ImageW - BackgroundW, yy)

                ElseIf yy + BackgroundH > ImageH Then
                    ' hit the bottom
                    Game1.DrawBackgroundScrollSetOffsets(xx, ImageH - BackgroundH)
                Else
                    Game1.DrawBackgroundScrollSetOffsets(xx, yy)
                End If

            ElseIf Not IsScrolling Then
                If btn4Dir.Pushed Then
                    IsScrolling = True
                    Game1.DrawBackgroundScrollGetOffsets(ScrollStartX, ScrollStartY)
                    ScrollStartX += e.X
                    ScrollStartY += e.Y
                End If
            End If
        End If
    End Sub

#End Region

#Region "GPS Menu Items"
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem2.Click
        ' Game1 is hidden while the dialog is open and shown again whatever the result. Only OK
        ' loads the chosen .pcq file.
        Game1.Visible = False
        OpenFileDialog1.Filter = "Dorsavan Image (*.pcq)|*.pcq"

        Dim dr As DialogResult

        dr = OpenFileDialog1.ShowDialog()
        If dr = Windows.Forms.DialogResult.OK Then
            LoadQuadSheet(OpenFileDialog1.FileName())

        End If

        Game1.Visible = True

    End Sub
#End Region

#Region "GPS Arrow keys - Panning the image"

    ''' <summary>
    ''' Windows Forms takes the arrow keys to move the focus before any KeyDown, so they are handed
    ''' to frmGPSMain_KeyDown here. A text box that has the focus keeps them.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' In the Keys enumeration Left, Up, Right and Down are consecutive, so this range catches
        ' exactly the four arrow keys. OnKeyDown raises KeyDown, and returning True marks the key
        ' as handled.
        If keyData >= Keys.Left And keyData <= Keys.Down Then
            OnKeyDown(New KeyEventArgs(keyData))
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub frmGPSMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        ' Each arrow key moves the view ScrollAmount pixels or not at all. Up and left may reach
        ' 0. Down and right need the far edge to stay strictly inside the image: with ImageH 500,
        ' BackgroundH 300 and ScrollAmount 20, a Y of 180 gives 500, which is not less than 500,
        ' so the view does not move.
        Select Case e.KeyValue
            ' Handle arrow keys
            Case Keys.Up
                ' Pan up
                Dim Y, X As Long
                Game1.DrawBackgroundScrollGetOffsets(X, Y)
                If Y - ScrollAmount >= 0 Then
                    Game1.DrawBackgroundScrollSetOffsets(X, Y - ScrollAmount)
                End If
            Case Keys.Down
                ' Pan the image down
                Dim Y, X As Long
                Game1.DrawBackgroundScrollGetOffsets(X, Y)
                If Y + BackgroundH + ScrollAmount < ImageH Then
                    Game1.DrawBackgroundScrollSetOffsets(X, Y + ScrollAmount)
                End If


            Case Keys.Left
                'Pan left
                Dim Y, X As Long
                Game1.DrawBackgroundScrollGetOffsets(X, Y)
                If X - ScrollAmount >= 0 Then
                    Game1.DrawBackgroundScrollSetOffsets(X - ScrollAmount, Y)
                End If

            Case Keys.Right
                ' Pan the image right
                Dim Y, X As Long
                Game1.DrawBackgroundScrollGetOffsets(X, Y)
                If X + BackgroundW + ScrollAmount < ImageW Then
                    Game1.DrawBackgroundScrollSetOffsets(X + ScrollAmount, Y)
                End If

        End Select
    End Sub

#End Region

#Region "Scale menu"
    ''' <summary>
    ''' The three scale items act as a radio group: each one checks itself, unchecks the other two
    ''' and sets MapScale to 24, 100 or 250.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        MenuItem21.Checked = True
        MenuItem22.Checked = False
        MenuItem23.Checked = False
        MapScale = 24
    End Sub
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        MenuItem21.Checked = False
        MenuItem22.Checked = True
        MenuItem23.Checked = False
        MapScale = 100
    End Sub
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        MenuItem21.Checked = False
        MenuItem22.Checked = False
        MenuItem23.Checked = True
        MapScale = 250
    End Sub


#End Region

#Region "Record a track into a PCB file "

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' The flag and the menu check are flipped separately, in the same way as for tap distance.
        TapEdit = Not TapEdit
        MenuItem18.Checked = Not MenuItem18.Checked
    End Sub
    Private Sub oTime_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles oTime.CheckedChanged
        ' Time mode suggests 1 second. Distance mode suggests 20 m when EngMet is 2, and 50 ft
        ' otherwise.
        If oTime.Checked = True Then
            ' Time
            Label9.Text = "Sec(s)"
            tInterval.Text = "1"
        Else
            If EngMet = 2 Then
                Label9.Text = "m"
                tInterval.Text = "20"
            Else
                Label9.Text = "ft"
                tInterval.Text = "50"
            End If
        End If
    End Sub
    Private Sub oDistance_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles oDistance.CheckedChanged
        ' This mirrors oTime's logic with the test inverted, so whichever radio handler fires, the
        ' label and the default interval come out the same.
        If oDistance.Checked = False Then
            ' Time
            Label9.Text = "Sec(s)"
            tInterval.Text = "1"
        Else
            If EngMet = 2 Then
                Label9.Text = "m"
                tInterval.Text = "20"
            Else
                Label9.Text = "ft"
                tInterval.Text = "50"
            End If
        End If
    End Sub
    Private Sub cBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cBack.Click
        fRecord.Visible = False
    End Sub

    Private Sub cRecord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cRecord.Click
        ' The interval must be a number, and in time mode give a timer of at least 1 ms.
        If IsRecording = False And Not (IsNumeric(tInterval.Text) AndAlso (oTime.Checked = False Or CDbl(tInterval.Text) * 1000 >= 1)) Then
            ShowMessage("Invalid Interval.", 1)
        ElseIf IsRecording = False Then
            IsRecording = True
            cRecord.Text = "Stop"
            ' Only time mode starts timerRecord. In distance mode only IsRecording and the button
            ' text change here.
            If oTime.Checked = True Then
                ' Record by time
                timerRecord.Interval = CDbl(tInterval.Text) * 1000
                timerRecord.Enabled = True
            End If
        Else
            ' Stopping clears the recording label and disables the timer, whichever mode was used.
            IsRecording = False
            cRecord.Text = "Start"
            LRecording.Text = ""
            timerRecord.Enabled = False
        End If
    End Sub

    Private Sub timerRecord_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerRecord.Tick
        ' timerRecord interval is set when the 
        ' cRecord Button is pushed at 1 second
        ' we don't have a datalogger but all new
        ' used Gps data is stored so if we set this 
        ' flag then the whatever new GPS Coords
        ' are there will be stored
        RecordNow = True

    End Sub

#End Region

End Class
