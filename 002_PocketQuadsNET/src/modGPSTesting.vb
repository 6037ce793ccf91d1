''' <summary>
''' Replays a recorded track from a text file as if it came from a GPS receiver. OpenGPSTestFile
''' opens the shared reader srGPSTest. NextGPSPoint reads one latitude,longitude line per call and
''' loops back to the start at end of file. GPSTestEvent takes each point, shows it, and converts it
''' to job and image coordinates through the shared GPSNorth/GPSEast globals. When centering is on,
''' it also loads the matching quad sheet and slice and scrolls the map to the point.
''' OpenGPSTestFile must succeed first, because the other two use srGPSTest without checking it.
''' </summary>
Module modGPSTesting
    ''' <summary>
    ''' Returns False and shows a message when the test file is missing, and False when it cannot
    ''' be opened; otherwise the shared reader is left open for NextGPSPoint.
    ''' </summary>
    Public Function OpenGPSTestFile() As Boolean
        On Error Resume Next
        OpenGPSTestFile = False
        Dim FileName As String
        FileName = "\My Documents\GPSTest.txt"
        Dim dbExists As Boolean
        dbExists = System.IO.File.Exists(FileName)
        If dbExists = False Then
            ShowMessage("GPSTest.txt file not found.", 2)
            Exit Function
        End If
        fsGPSTest = New System.IO.FileStream(FileName, System.IO.FileMode.Open)
        srGPSTest = New System.IO.StreamReader(fsGPSTest)
        srGPSTest.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
        ' Under On Error Resume Next, a failure creating the stream or reader only leaves Err set,
        ' so this check is what makes the function return False in that case.
        If Err.Number <> 0 Then Exit Function
        OpenGPSTestFile = True
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Returns True only when the line splits at its first comma into two numeric parts. Empty
    ''' lines, lines without a comma and non-numeric parts return the default False and leave the
    ''' ByRef arguments unchanged. For example "34.5,112.25" yields 34.5 and 112.25.
    ''' </summary>
    Public Function NextGPSPoint(ByRef dLatitude As Double, ByRef dLongitude As Double) As Boolean
        Dim Ln As String
        Dim iPos As Integer
        Dim slat As String
        Dim slon As String
        Dim scr As String
        Dim bNewPoint As Boolean

        bNewPoint = False

        If srGPSTest.Peek >= 0 Then
            scr = srGPSTest.ReadLine()
        Else
            ' At end of file the base stream is rewound and the first line is read again, so the
            ' track plays in a loop, with a sound at each restart.
            srGPSTest.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
            scr = srGPSTest.ReadLine().ToString
            formGPS.Sound3.PlaySync()
        End If

        If scr = "" Then Exit Function

        Ln = scr

        ' Everything after the first comma becomes the longitude, so "1,2,3" gives slon "2,3",
        ' which fails IsNumeric and rejects the line.
        iPos% = InStr(Ln$, ",")
        If iPos% = 0 Then Exit Function
        slat = Left(Ln$, iPos% - 1)
        slon = Right(Ln$, Len(Ln$) - iPos%)

        If Not IsNumeric(slat) Then Exit Function
        If Not IsNumeric(slon) Then Exit Function

        dLatitude = CDbl(slat)
        dLongitude = CDbl(slon)

        bNewPoint = True

        NextGPSPoint = bNewPoint

    End Function

    Public Sub GPSTestEvent()
        Dim bOK As Boolean
        Dim bNewPoint As Boolean
        Dim dLatitude As Double
        Dim dLongitude As Double


        bNewPoint = NextGPSPoint(dLatitude, dLongitude)

        If Not bNewPoint Then Exit Sub

        gLat = dLatitude
        gLong = dLongitude

        Dim iTemp As Integer

        ' afxLng is forced to 5 only while DMS fills the text boxes, then restored, so other
        ' formatting keeps its own decimal length.
        iTemp% = afxLng% : afxLng% = 5
        If formGPS.Visible Then
            formGPS.txtLatitude.Text = DMS(dLatitude)
            formGPS.txtLongitude.Text = DMS(dLongitude)
        End If
        afxLng% = iTemp%

        'convert WGS84 to JOB
        If formSettings.Combo2.SelectedIndex > -1 Then
            ' IsDDMMSS is cleared during the conversion because the inputs are decimal degrees,
            ' then set back to True; the longitude is passed negated.
            IsDDMMSS = False
            FromWGS84ToJob(dLatitude, -dLongitude)
            IsDDMMSS = True
            If formGPS.Visible Then
                formGPS.txtNorthing.Text = FIXStr(GPSNorth, -3)
                formGPS.txtEasting.Text = FIXStr(GPSEast, -3)
            End If
            ' The job values are copied out here because the image conversion below writes its
            ' results into the same GPSNorth/GPSEast globals.
            GPSJobN = GPSNorth
            GPSJobE = GPSEast
        End If

        'convert WGS84 to MINS
        If formSettings.Combo1.SelectedIndex > -1 Then
            IsDDMMSS = False
            FromWGS84ToImage(dLatitude, -dLongitude)
            IsDDMMSS = True
            If formGPS.Visible Then
                formGPS.tImageN.Text = FIXStr(GPSNorth, -3)
                formGPS.tImageE.Text = FIXStr(GPSEast, -3)
            End If
        End If

        SPC_Select(formSettings.Combo2.SelectedIndex)

        Dim Quad_N, Quad_E As Double
        ' When EngMet is not 2 (metric in LoadDefaults), Unit is set and both coordinates go
        ' through RevCnvt before the quad lookups.
        If EngMet <> 2 Then
            Unit = EngMet
            GPSEast = RevCnvt(GPSEast)
            GPSNorth = RevCnvt(GPSNorth)
            Quad_E = GeoReverseCompE(GPSEast)
            Quad_N = GeoReverseCompN(GPSNorth)
        Else
            Quad_E = GeoReverseCompE(GPSEast)
            Quad_N = GeoReverseCompN(GPSNorth)
        End If

        'display position (user selects this mode with View|Center GPS Option)
        If formGPSMain.btnCenter.Pushed Then
            Dim Quad As String
            'see if a new quad is needed
            Quad = CheckQuadLatLong(dLatitude, dLongitude)
            If CurrentQuad = "" Then
                bOK = LoadQuadSheet(QuadPath & Quad & ".pcq")
                If Not bOK Then
                    QuadExistsCount = QuadExistsCount + 1
                    ' On the fourth failed load in a row, MapScale cycles 24 to 100 to 250 and
                    ' back to 24, and the counter resets so another scale is tried. Any successful
                    ' load also resets the counter.
                    If QuadExistsCount > 3 Then 'change scale since there is no quad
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
            ElseIf StrComp(UCase$(CurrentQuad), UCase$(Quad)) <> 0 Then
                bOK = LoadQuadSheet(QuadPath & Quad & ".pcq")
                If Not bOK Then
                    QuadExistsCount = QuadExistsCount + 1
                    If QuadExistsCount > 3 Then 'change scale since there is no quad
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
            Dim iSlice As Integer
            iSlice = GetGPSQuadSlice(Quad_E, Quad_N)
            If iSlice <> ImageIndex Then LoadImageSlice(iSlice)
            Dim xJogAmt As Long
            Dim yJogAmt As Long
            ' The offsets keep the view inside the image: zero near the left or top edge, the GPS
            ' pixel centred in the middle, and pinned to ImageW - BackgroundW past the far side.
            ' Example: ImageW 1000, BackgroundW 240, gGameX 500 gives 500 - 120 = 380.
            If gGameX <= BackgroundW Then
                xJogAmt = 0
            ElseIf gGameX >= BackgroundW And gGameX <= ImageW - BackgroundW Then
                xJogAmt = gGameX - (BackgroundW / 2)
            Else
                xJogAmt = CSng(ImageW - BackgroundW)
            End If
            If gGameY <= BackgroundH Then
                yJogAmt = 0
            ElseIf gGameY >= BackgroundH And gGameY <= ImageH - BackgroundH Then
                yJogAmt = gGameY - (BackgroundH / 2)
            Else
                yJogAmt = CSng(ImageH - BackgroundH)
            End If

            If yJogAmt + BackgroundH > ImageH Then yJogAmt = CSng(ImageH - BackgroundH)
            If xJogAmt + BackgroundW > ImageW Then xJogAmt = CSng(ImageW - BackgroundW)

            formGPSMain.Game1.DrawBackgroundScrollSetOffsets(xJogAmt, yJogAmt)
            ' The marker's screen position is its image pixel minus the scroll offset, shifted by
            ' fixed amounts.
            sprX.X = (gGameX - xJogAmt) - 8
            sprX.Y = (gGameY - yJogAmt) - 7

            If formLineSettings.cbBreadCrumbs.Checked Then
                BreadX = gGameX
                BreadY = gGameY
                DrawBreadCrumbs()
            End If
        End If

        ' Stakeout and recording run for every valid point, whether or not centering is on.
        If IsStaking Then ShowStakeout()
        If IsRecording Then RecordPoint()

        Dim d3 As DateTime
        d3 = Now
    End Sub

End Module
