' Loads a quad sheet and converts between image pixels, image-zone coordinates, job-zone
' coordinates and WGS84 latitude/longitude. LoadQuadSheet reads a .pcq description line by line
' through FindMatch, which fills the datum, zone, corner, grid and per-slice size globals. It then
' selects the image zone with MatchImageZone, reads the world file in SetGeoReference to set the
' bounds that GeoCompN/GeoCompE and their reverses interpolate between, and shows the first slice
' with LoadImageSlice. The projection helpers share module-level state: SPC_Select picks a zone
' from the settings combos and sets NAD27, and SPCStart/ImagingLLtoSPC leave results in SPC_n,
' SPC_e, SPC_lat and SPC_long for the caller to copy. Because of this, the bounds must be set
' before any pixel conversion, and a zone must be selected before each SPCStart call.
Option Strict Off
Option Explicit On

Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.GDIPlus
Imports DaltaDex
Imports Microsoft.WindowsCE

Module modQuads

    ''' <summary>
    ''' Set to 0 by SetGeoReference and copied into Original_BorderLng there.
    ''' </summary>
    Public BorderLng As Double
    ''' <summary>
    ''' The georeferenced bounds from the world file. When EngMet is not 2, SetGeoReference passes
    ''' them through CnvtD.
    ''' </summary>
    Public HighN As Double
    Public LowN As Double
    Public HighE As Double
    Public LowE As Double
    Public GeoRefPixelX As Double
    Public GeoRefPixelY As Double
    Public TempHn As Double
    Public TempHe As Double
    Public TempLn As Double
    Public TempLe As Double
    ''' <summary>
    ''' Compared against 2 in SetGeoReference to decide whether bounds go through CnvtD, and passed
    ''' as the last argument to SPCStart in the same-zone conversions.
    ''' </summary>
    Public EngMet As Int32
    Public Unit As Int32
    ''' <summary>
    ''' A copy of the bounds taken right after SetGeoReference has converted them.
    ''' </summary>
    Public Original_HighN As Double
    Public Original_HighE As Double
    Public Original_LowN As Double
    Public Original_LowE As Double
    ''' <summary>
    ''' The total image size in pixels when the georeference was set.
    ''' </summary>
    Public SizeIntX As Int64
    Public SizeIntY As Int64
    ''' <summary>
    ''' The bounds that GeoCompN/GeoCompE and GeoReverseCompN/GeoReverseCompE interpolate between.
    ''' SetGeoReference starts them equal to the converted High/Low values.
    ''' </summary>
    Public AdjLn As Double
    Public AdjLe As Double
    Public AdjHn As Double
    Public AdjHe As Double
    ''' <summary>
    ''' The job-zone coordinates of the image's upper-left and lower-right corners, computed by
    ''' FromImageToJob in SetGeoReference.
    ''' </summary>
    Public PlotULCn As Double
    Public PlotULCe As Double
    Public PlotLRCn As Double
    Public PlotLRCe As Double

    Public Original_BorderLng As Double
    ''' <summary>
    ''' The upper-left corner passed back through RevCnvt and shown in the settings form.
    ''' </summary>
    Public GeoOrigULCn As Double
    Public GeoOrigULCe As Double
    ''' <summary>
    ''' The input and output of FromImageToJob and FromJobToImage. When ScreenCoor is True,
    ''' FromImageToJob converts the values already stored here and ignores its arguments.
    ''' </summary>
    Public ImageN As Double
    Public ImageE As Double
    ''' <summary>
    ''' Holds the raw text after "Datum=" and "UTM_Zone=" while a .pcq file is parsed. LoadQuadSheet
    ''' then reduces the datum to "nad27" or "nad83".
    ''' </summary>
    Public Image_Datum_Temp As String
    Public Image_Zone_Temp As String

    ''' <summary>
    ''' Turns the 1-based ImageIndex into a 0-based row, which equals (ImageIndex-1)\ImageCols. With
    ''' ImageCols=3, ImageIndex 3 gives exactly 1, so the row is 0. ImageIndex 4 gives Int(1.33)=1
    ''' with a remainder, so the row is 1.
    ''' </summary>
    Public Function GetCurrentRow() As Integer
        Dim MyInt As Integer
        Dim ReturnVal As Integer
        ' With no columns the function leaves early and returns the default 0.
        If ImageCols = 0 Then Exit Function
        MyInt = CInt(Int(ImageIndex / ImageCols))
        If MyInt = ImageIndex / ImageCols Then
            ReturnVal = MyInt - 1
        Else
            ReturnVal = MyInt
        End If
        Return ReturnVal
    End Function

    ''' <summary>
    ''' Gives the 0-based column that matches GetCurrentRow. With ImageCols=3 and ImageIndex=6, the
    ''' row is 1 and the column is 6-3-1=2, the last column.
    ''' </summary>
    Public Function GetCurrentCol() As Integer
        Dim curr_row As Integer
        Dim tempCol As Integer
        curr_row = GetCurrentRow()
        tempCol = ImageIndex - (curr_row * ImageCols) - 1
        If tempCol = -1 Then tempCol = ImageCols - 1
        Return tempCol
    End Function

    ''' <summary>
    ''' Converts a WGS84 lat/long into the job zone chosen in Combo2 and stores the result in
    ''' Globals.GPSNorth/GPSEast. It always returns True.
    ''' </summary>
    Public Function FromWGS84ToJob(ByVal dLat As Double, ByVal dLong As Double) As Boolean

        Dim dneg As Int32 'negative sign
        Dim DatumFrom As Int32 'datum tested for
        Dim dlat_temp As Double 'latitude  in WGS84
        Dim dlong_temp As Double 'longitude  in WGS84

        afxLng = 5
        dlat_temp = dLat
        dlong_temp = dLong

        DatumFrom = formSettings.Combo2.SelectedIndex
        ' NAD27 is read after this call, so it reflects the datum of the zone just selected.
        SPC_Select(DatumFrom)

        If NAD27 = True Then
            dneg = -1
            dlong_temp = -dlong_temp
            SPC_Select(DatumFrom)
            dlong_temp = -dlong_temp
            ' IsDDMMSS stays raised only for the duration of the conversion call.
            IsDDMMSS = True
            ImagingLLtoSPC(dlat_temp, dlong_temp, 1)
            IsDDMMSS = False
            Globals.GPSNorth = SPC_n
            Globals.GPSEast = SPC_e
        Else
            SPC_Select(DatumFrom)
            IsDDMMSS = True
            ImagingLLtoSPC(dlat_temp, dlong_temp, 1)
            IsDDMMSS = False
            Globals.GPSNorth = SPC_n
            Globals.GPSEast = SPC_e
        End If
        Return True
    End Function

    ''' <summary>
    ''' Repacks a decimal-degree lat/long into the DD.MMSS numeric form and runs SPCStart in mode 1
    ''' on it. The caller then reads the projected northing/easting from SPC_n/SPC_e.
    ''' </summary>
    Public Sub ImagingLLtoSPC(ByVal LatIn As Double, ByVal LongIn As Double, ByVal ZIn As Double)

        Dim tLat As String
        Dim tLon As String
        Dim dLat As Double
        Dim dLon As Double
        Dim mySave As Integer
        Dim result As Integer

        ' The outputs are cleared first, so values from an earlier conversion do not remain unless
        ' SPCStart writes new ones.
        SPC_converge = 0
        SPC_gsf = 0
        SPC_n = 0
        SPC_e = 0
        ' afxLng is forced to 5 for Calcs.DMS and restored afterwards, so the caller's format
        ' setting is left as it was.
        mySave = afxLng
        afxLng = 5
        tLat = Calcs.DMS(LatIn)
        tLat = Replace(tLat, "'", "")
        ' Periods are removed before the degree sign becomes the decimal point; reversing the
        ' order would strip the new point. If DMS yields 45°30'15.5", the text becomes 45°30155"
        ' and then 45.30155.
        tLat = Replace(tLat, ".", "")
        tLat = Replace(tLat, Chr(176), ".")
        tLat = Replace(tLat, Chr(34), "")

        tLon = Calcs.DMS(LongIn)
        tLon = Replace(tLon, "'", "")
        tLon = Replace(tLon, ".", "")
        tLon = Replace(tLon, Chr(176), ".")
        tLon = Replace(tLon, Chr(34), "")

        dLat = CDbl(tLat)
        dLon = CDbl(tLon)

        result = SPCStart(1, dLat, dLon, 0)
        afxLng = mySave
    End Sub

    ''' <summary>
    ''' Does the same as FromWGS84ToJob, but uses the image zone in Combo1, the one LoadQuadSheet
    ''' selects through MatchImageZone.
    ''' </summary>
    Public Function FromWGS84ToImage(ByVal dLat As Double, ByVal dLong As Double) As Boolean

        Dim dneg As Int32 'negative sign
        Dim DatumFrom As Int32 'datum tested for
        Dim dlat_temp As Double 'latitude  in WGS84
        Dim dlong_temp As Double 'longitude  in WGS84

        afxLng = 5 'dd mm ss.ssss
        dlat_temp = dLat
        dlong_temp = dLong

        DatumFrom = formSettings.Combo1.SelectedIndex
        SPC_Select(DatumFrom)

        If NAD27 = True Then
            dneg = -1
            dlong_temp = -dlong_temp
            SPC_Select(DatumFrom)
            dlong_temp = -dlong_temp
            IsDDMMSS = True
            ImagingLLtoSPC(dlat_temp, dlong_temp, 1)
            IsDDMMSS = False
            Globals.GPSNorth = SPC_n
            Globals.GPSEast = SPC_e
        Else
            SPC_Select(DatumFrom)
            IsDDMMSS = True
            ImagingLLtoSPC(dlat_temp, dlong_temp, 1)
            IsDDMMSS = False
            Globals.GPSNorth = SPC_n
            Globals.GPSEast = SPC_e
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps a pixel row to a northing by linear interpolation, from AdjHn at row 0 to AdjLn at the
    ''' bottom row. With AdjHn=1000, AdjLn=0 and height 500, ClickY=250 gives
    ''' -250*1000/500+1000=500. A zero height stops GPS and returns 0.
    ''' </summary>
    Public Function GeoCompN(ByVal ClickY As Integer) As Double
        If Globals.ImageTotalHeight = 0 Then
            DivideByZeroErr("GeoCompN:ImageTotalHeight=0")
        Else
            Return (0 - ClickY) * (AdjHn - AdjLn) / Globals.ImageTotalHeight + AdjHn
        End If
    End Function

    ''' <summary>
    ''' Maps a pixel column to an easting, from AdjLe at column 0 to AdjHe at ImageTotalWidth. A
    ''' zero width stops GPS and returns 0.
    ''' </summary>
    Public Function GeoCompE(ByVal ClickX As Integer) As Double
        If Globals.ImageTotalWidth = 0 Then
            DivideByZeroErr("GeoCompE:ImageTotalWidth=0")
        Else
            Return (ClickX * (AdjHe - AdjLe)) / Globals.ImageTotalWidth + AdjLe
        End If
    End Function

    ''' <summary>
    ''' Inverts GeoCompE. With AdjLe=500000, AdjHe=502000 and width 1000, X=501000 gives
    ''' (1000*1000)/2000 = pixel 500.
    ''' </summary>
    Public Function GeoReverseCompE(ByVal X As Double) As Double
        If (AdjHe - AdjLe = 0) Then
            DivideByZeroErr("GeoReverseCompE:(AdjHe-AdjLe)=0")
        Else
            Return ((X - AdjLe) * Globals.ImageTotalWidth) / (AdjHe - AdjLe)
        End If
    End Function

    ''' <summary>
    ''' The conversion functions that report through this still return 0 afterwards, so callers
    ''' receive a value as well as the message.
    ''' </summary>
    Public Sub DivideByZeroErr(ByVal CallingSub As String)
        HaltGPS()
        GenericSubs.ShowMessage("Divide by Zero Error in" + vbCrLf + CallingSub + vbCrLf + "GPS has been stopped.", 2)
    End Sub


    ''' <summary>
    ''' Shuts GPS down after gTag is set to "GPSStop" and formGPS is shown and hidden. It then
    ''' clears GPSOn, disables formGPS.GPSTimer and formGPSMain.GPSTestTimer, and flashes a notice
    ''' for 1000.
    ''' </summary>
    Public Sub HaltGPS()
        gTag = "GPSStop"
        formGPS.Show()
        formGPS.Hide()
        Globals.GPSOn = False
        formGPS.GPSTimer.Enabled = False
        formGPSMain.GPSTestTimer.Enabled = False
        FlashOverride = False
        GenericSubs.FlashMessage("GPS Stopped.", True, 1000)
    End Sub

    ''' <summary>
    ''' Inverts GeoCompN. Y=AdjHn gives 0 and Y=AdjLn gives ImageTotalHeight; the leading minus
    ''' makes rows grow downward as northing falls.
    ''' </summary>
    Public Function GeoReverseCompN(ByVal Y As Double) As Double
        If (AdjHn - AdjLn = 0) Then
            DivideByZeroErr("GeoReverseCompN:(AdjHn-AdjLn)=0")
        Else
            Return -(((Y - AdjHn) * ImageTotalHeight) / (AdjHn - AdjLn))
        End If
    End Function

    ''' <summary>
    ''' Selects the first Combo1 entry whose lowercase text fits the datum and zone. For "nad27" the
    ''' text must contain "nad27", the zone and "utm"; for "nad83" it must lack "nad27" but contain
    ''' the zone and "utm". Any other datum string never matches, so the selection is left
    ''' unchanged.
    ''' </summary>
    Public Sub MatchImageZone(ByVal sDatum As String, ByVal sZone As String)
        Dim fil2 As Integer
        Dim Matched As Boolean
        Dim tem As String

        If formSettings.Combo1.Items.Count = 0 Then GoTo LeaveFunction
        Matched = False
        For fil2 = 0 To formSettings.Combo1.Items.Count - 1
            tem = LCase(formSettings.Combo1.GetItemText(formSettings.Combo1.Items(fil2)))
            If sDatum = "nad27" Then
                If InStr(tem, "nad27") > 0 And InStr(tem, sZone) > 0 And InStr(tem, "utm") > 0 Then
                    Matched = True
                    Exit For
                End If
            ElseIf sDatum = "nad83" Then
                If InStr(tem, "nad27") = 0 And InStr(tem, sZone) > 0 And InStr(tem, "utm") > 0 Then
                    Matched = True
                    Exit For
                End If
            End If
        Next
        If Matched = False Then GoTo LeaveFunction
        ' Exit For leaves fil2 on the matching item, and that is why it can be used as the index
        ' here.
        formSettings.Combo1.SelectedIndex = fil2
LeaveFunction:
    End Sub

    ''' <summary>
    ''' Searches Combo1's items but sets Combo2's selection. The index is therefore correct only
    ''' when both combos list the same items in the same order.
    ''' </summary>
    Public Sub MatchJobZone(ByVal sDatum As String, ByVal sZone As String, ByVal sState As String)
        Dim fil2 As Integer
        Dim Matched As Boolean
        Dim tem As String

        If formSettings.Combo1.Items.Count = 0 Then GoTo LeaveFunction
        Matched = False
        For fil2 = 0 To formSettings.Combo1.Items.Count - 1
            tem = LCase(formSettings.Combo1.GetItemText(formSettings.Combo1.Items(fil2)))
            If sDatum = "nad27" Then
                If InStr(tem, "nad27") > 0 And InStr(tem, sZone) > 0 And InStr(tem, "utm") > 0 Then
                    Matched = True
                    Exit For
                End If
            ElseIf sDatum = "nad83" Then
                If InStr(tem, "nad27") = 0 Then
                    ' For NAD83, a state text containing "utm" is matched by "utm" plus the zone.
                    ' Any other state is matched by the state name plus the zone.
                    If InStr(LCase(sState), "utm") > 0 Then
                        If InStr(tem, "utm") > 0 And InStr(tem, LCase(sZone)) > 0 Then
                            Matched = True
                            Exit For
                        End If
                    Else
                        If InStr(tem, LCase(sState)) > 0 And InStr(tem, LCase(sZone)) > 0 Then
                            Matched = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
        If Matched = False Then GoTo LeaveFunction
        formSettings.Combo2.SelectedIndex = fil2
LeaveFunction:
    End Sub

    ''' <summary>
    ''' Builds a quad name from a lat/long: a scale prefix, the whole latitude, a three-digit
    ''' longitude, a latitude letter and a longitude digit. At MapScale 24, lat 45.3 and long -122.6
    ''' give deltaLat 0.3 ("C") and deltaLong 0.6 ("5"), which makes "O45122C5".
    ''' </summary>
    Public Function CheckQuadLatLong(ByVal dLat As Double, ByVal dLong As Double) As String
        ' Only every fourth call recomputes. Calls one to three return the stored CurrentQuad, and
        ' the fourth resets the counter and goes on.
        Globals.SkipQuadCheck = Globals.SkipQuadCheck + 1
        If Globals.SkipQuadCheck > 3 Then
            Globals.SkipQuadCheck = 0
        Else
            CheckQuadLatLong = Globals.CurrentQuad
            Exit Function
        End If

        Dim dIntLat As Int32
        Dim dIntLong As Int32
        Dim LongNum As String
        Dim deltaLat As Double
        Dim deltaLong As Double
        Dim MyLongEnd As String
        Dim MyLatEnd As String

        dIntLat = Int(dLat)
        ' Longitude is handled as an absolute value, so west and east longitudes of the same size
        ' give the same name.
        dIntLong = Int(Math.Abs(dLong))

        'Deal with Latitude
        deltaLat = dLat - dIntLat
        ' At 1:24k the degree is cut into eighths, lettered A to H northward. A fraction at or
        ' above 0.9999999 matches no branch and leaves the letter empty.
        If Globals.MapScale = 24 Then
            If deltaLat < 0.125 Then
                MyLatEnd = "A"
            ElseIf deltaLat < 0.25 Then
                MyLatEnd = "B"
            ElseIf deltaLat < 0.375 Then
                MyLatEnd = "C"
            ElseIf deltaLat < 0.5 Then
                MyLatEnd = "D"
            ElseIf deltaLat < 0.625 Then
                MyLatEnd = "E"
            ElseIf deltaLat < 0.75 Then
                MyLatEnd = "F"
            ElseIf deltaLat < 0.875 Then
                MyLatEnd = "G"
            ElseIf deltaLat < 0.9999999 Then
                MyLatEnd = "H"
            End If
        ElseIf Globals.MapScale = 100 Then
            If deltaLat < 0.5 Then
                MyLatEnd = "A"
            Else
                MyLatEnd = "E"
            End If
        ElseIf Globals.MapScale = 250 Then
            MyLatEnd = "A"
        End If

        'Deal with Longitude
        deltaLong = Math.Abs(dLong) - dIntLong
        If Globals.MapScale = 24 Then
            If deltaLong < 0.125 Then
                MyLongEnd = "1"
            ElseIf deltaLong < 0.25 Then
                MyLongEnd = "2"
            ElseIf deltaLong < 0.375 Then
                MyLongEnd = "3"
            ElseIf deltaLong < 0.5 Then
                MyLongEnd = "4"
            ElseIf deltaLong < 0.625 Then
                MyLongEnd = "5"
            ElseIf deltaLong < 0.75 Then
                MyLongEnd = "6"
            ElseIf deltaLong < 0.875 Then
                MyLongEnd = "7"
            ElseIf deltaLong < 0.9999999 Then
                MyLongEnd = "8"
            End If
        ElseIf Globals.MapScale = 100 Then
            MyLongEnd = "1"
        ElseIf Globals.MapScale = 250 Then
            ' At 1:250k an odd whole longitude is lowered to the even one below it, so 123 becomes
            ' 122, pairing degrees into one sheet.
            If dIntLong / 2 <> Int(dIntLong / 2) Then
                dIntLong = dIntLong - 1
            End If
            MyLongEnd = "1"
        End If

        LongNum = dIntLong
        ' Two-digit longitudes get a leading zero, so 98 becomes "098"; one-digit values are not
        ' padded.
        If Len(LongNum) = 2 Then LongNum = "0" + LongNum
        If Globals.MapScale = 24 Then
            CheckQuadLatLong = "O" & dIntLat & LongNum & MyLatEnd & MyLongEnd
        ElseIf Globals.MapScale = 100 Then
            CheckQuadLatLong = "F" & dIntLat & LongNum & MyLatEnd & MyLongEnd
        ElseIf Globals.MapScale = 250 Then
            CheckQuadLatLong = "C" & dIntLat & LongNum & MyLatEnd & MyLongEnd
        Else
            CheckQuadLatLong = "O" & dIntLat & LongNum & MyLatEnd & MyLongEnd
        End If

    End Function

    ''' <summary>
    ''' Loads a quad sheet description and its first slice. The result starts as True and is set to
    ''' False only when the file is missing and GPS is not stopped, so the other early exits also
    ''' return True.
    ''' </summary>
    Public Function LoadQuadSheet(ByVal QuadName As String) As Boolean

        Dim fil As Integer
        Dim dpos As Integer
        Dim strLine As String
        LoadQuadSheet = True
        Dim FileName As String
        ' bLQS forces a single load even when auto-load is off and is cleared as it is used.
        ' Otherwise loading happens only when cbAutoLoad is checked.
        If bLQS = False Then
            If formSettings.cbAutoLoad.Checked = False Then Exit Function
        Else
            bLQS = False
        End If
        If QuadName = vbNullString Then Exit Function
        FileName = QuadName

        If System.IO.File.Exists(FileName) = False Then
            If formSettings.cbStopNoQuad.Checked = True Then
                HaltGPS()
                gGPSStopped = True
                formGPSMain.MenuItem29.Checked = False
                GenericSubs.ShowMessage("The Quad Sheet " & vbCrLf & FileName & vbCrLf & "could not be found." & vbCrLf & "GPS has been stopped.", 1)
            Else
                ' A blue overview background marks a missing sheet, and white marks a loaded one.
                OverviewBGColor = Drawing.Color.Blue
                formGPSMain.fOverview.Invalidate()
                LoadQuadSheet = False
            End If
            Exit Function
        End If

        OverviewBGColor = Color.White
        formGPSMain.fOverview.Invalidate()


        Dim NoteBookFile As New System.IO.StreamReader(New System.IO.FileStream(FileName, IO.FileMode.Open))
        ' ImageIndex is cleared because FindMatch increments it once for each size line, leaving
        ' it equal to the slice count.
        ImageIndex = 0
        ImageTotalWidth = 0
        ImageTotalHeight = 0
        Do While NoteBookFile.Peek >= 0
            strLine = NoteBookFile.ReadLine
            ' Each line is tested against every key, so a line containing a comma is counted as a
            ' slice size even if it matches another key too.
            FindMatch(strLine, "Datum=")
            FindMatch(strLine, "UTM_Zone=")
            FindMatch(strLine, "NWLat=")
            FindMatch(strLine, "NWLon=")
            FindMatch(strLine, "NELat=")
            FindMatch(strLine, "NELon=")
            FindMatch(strLine, "SELat=")
            FindMatch(strLine, "SELon=")
            FindMatch(strLine, "SWLat=")
            FindMatch(strLine, "SWLon=")
            FindMatch(strLine, "cols=")
            FindMatch(strLine, "rows=")
            FindMatch(strLine, ",")
        Loop
        NoteBookFile.Close()
        ' The number of slice lines must equal cols*rows; otherwise the load stops before any
        ' georeference is set.
        If ImageCols * ImageRows <> ImageIndex Then
            GenericSubs.ShowMessage("Invalid Image(s) or Image(s) missing!", 2)
            Exit Function
        End If
        ' Width is summed over the first row (slices 1..cols), and height over the first slice of
        ' each row. With cols 3 and rows 2, heights come from slices 1 and 4.
        For fil = 1 To ImageCols
            ImageTotalWidth = ImageTotalWidth + ImageSliceW(fil)
        Next fil
        For fil = 1 To ImageIndex Step ImageCols
            ImageTotalHeight = ImageTotalHeight + ImageSliceH(fil)
        Next fil
        dpos = InStrRev(LCase(FileName), ".pcq")
        If dpos = 0 Then
            GenericSubs.ShowMessage("Invalid Image.", 2)
            Exit Function
        End If
        ' For "\Quads\O45122C5.pcq", the name is clipped to "\Quads\O45122C5" and BuildSlicePath
        ' returns "\Quads\O45122C5\O45122C5".
        ImageNameClipped = Left(FileName, dpos - 1)
        ImageSlicePath = BuildSlicePath(ImageNameClipped)
        ImageIndex = 1
        ' Any datum text without "nad27" is treated as NAD83.
        If InStr(LCase(Image_Datum_Temp), "nad27") > 0 Then
            Image_Datum_Temp = "nad27"
        Else
            Image_Datum_Temp = "nad83"
        End If
        Image_Zone_Temp = Replace(Image_Zone_Temp, "utm_zone=", "")
        MatchImageZone(Image_Datum_Temp, Image_Zone_Temp)
        ' This runs after the totals above are computed because SetGeoReference scales the
        ' world-file pixel sizes by them. The ".pcq" extension makes it read the ".tfw" beside the
        ' slices.
        SetGeoReference(ImageSlicePath & ".pcq")
        ResizeOverviewGrid(ImageCols, ImageRows)
        If ImageCols = 0 Then
            DivideByZeroErr("LoadQuadSheet:ImageCols=0")
            Exit Function
        End If
        LoadImageSlice(1)

        ' MapScale follows the first letter of CurrentQuad, using the same O/F/C prefixes that
        ' CheckQuadLatLong writes. Any other letter falls back to 1:24k.
        If Left(UCase(CurrentQuad), 1) = "O" Then
            formGPSMain.MenuItem21.Checked = True
            formGPSMain.MenuItem22.Checked = False
            formGPSMain.MenuItem23.Checked = False
            MapScale = 24
        ElseIf Left(UCase(CurrentQuad), 1) = "F" Then
            formGPSMain.MenuItem21.Checked = False
            formGPSMain.MenuItem22.Checked = True
            formGPSMain.MenuItem23.Checked = False
            MapScale = 100
        ElseIf Left(UCase(CurrentQuad), 1) = "C" Then
            formGPSMain.MenuItem21.Checked = False
            formGPSMain.MenuItem22.Checked = False
            formGPSMain.MenuItem23.Checked = True
            MapScale = 250
        Else
            MapScale = 24
            formGPSMain.MenuItem21.Checked = True
            formGPSMain.MenuItem22.Checked = False
            formGPSMain.MenuItem23.Checked = False
        End If

    End Function

    ''' <summary>
    ''' Stores the value that follows a key. The key may appear anywhere in the line, but the value
    ''' is taken as everything after the key's length, so the key is expected at the start. For
    ''' "cols=3", Right(…, 6-5) gives "3".
    ''' </summary>
    Public Sub FindMatch(ByVal MyText As String, ByVal MyMatch As String)
        Dim tPos As Integer

        tPos = InStr(MyText, MyMatch)
        If tPos = 0 Then Exit Sub

        Select Case MyMatch
            Case "Datum="
                Image_Datum_Temp = Right(MyText, Len(MyText) - 6)
            Case "UTM_Zone="
                Image_Zone_Temp = Right(MyText, Len(MyText) - 9)
            Case "NWLat="
                NWLat = CDbl(Right(MyText, Len(MyText) - 6))
            Case "NWLon="
                NWLon = CDbl(Right(MyText, Len(MyText) - 6))
            Case "NELat="
                NELat = CDbl(Right(MyText, Len(MyText) - 6))
            Case "NELon="
                NELon = CDbl(Right(MyText, Len(MyText) - 6))
            Case "SELat="
                SELat = CDbl(Right(MyText, Len(MyText) - 6))
            Case "SELon="
                SELon = CDbl(Right(MyText, Len(MyText) - 6))
            Case "SWLat="
                SWLat = CDbl(Right(MyText, Len(MyText) - 6))
            Case "SWLon="
                SWLon = CDbl(Right(MyText, Len(MyText) - 6))
            Case "cols="
                ImageCols = CInt(Right(MyText, Len(MyText) - 5))
            Case "rows="
                ImageRows = CInt(Right(MyText, Len(MyText) - 5))
            Case ","
                ' A size line such as "400,300" (comma at 4) becomes slice width 400 and height
                ' 300, stored at the next 1-based index.
                ImageIndex = ImageIndex + 1
                ImageSliceW(ImageIndex) = CInt(Left(MyText, tPos - 1))
                ImageSliceH(ImageIndex) = CInt(Right(MyText, Len(MyText) - tPos))
        End Select
    End Sub

    Public Function BuildSlicePath(ByVal MyString As String) As String
        Dim ImageNameClipped As String

        Dim dpos As Integer
        dpos = InStrRev(LCase(MyString), IO.Path.DirectorySeparatorChar)
        ' With no path separator, the input is returned unchanged and CurrentQuad is not set.
        If dpos = 0 Then
            BuildSlicePath = MyString
        Else
            ' The last path part becomes both the folder's file name and CurrentQuad.
            ImageNameClipped = Right(MyString, Len(MyString) - dpos)
            BuildSlicePath = MyString & IO.Path.DirectorySeparatorChar & ImageNameClipped
            CurrentQuad = ImageNameClipped
        End If
    End Function

    ''' <summary>
    ''' Reads the world file that matches an image and sets the bounds, the job-zone corners and the
    ''' settings display. On Error Resume Next lets any failing step be skipped without stopping the
    ''' rest.
    ''' </summary>
    Public Sub SetGeoReference(ByVal TempImage As String)
        Dim fil As Integer 'loop counters
        Dim FileName As String
        Dim wTemp(6) As String
        Dim FileString As String
        Dim temp As String
        Dim RawReference(6) As String
        Dim TestChar As String
        Dim CharCount As Integer
        Dim NPos As Integer
        Dim Text1 As System.IO.StreamReader

        On Error Resume Next

        temp = Right(TempImage, 3)

        ' The three-letter extension and its dot are replaced. Any extension other than jpg, tif
        ' or pcq leaves FileName empty, and the existence check then reports an error.
        If LCase(temp) = "jpg" Then
            FileName = Left(TempImage, Len(TempImage) - 4) & ".jgw"
        ElseIf LCase(temp) = "tif" Then
            FileName = Left(TempImage, Len(TempImage) - 4) & ".tfw"
        ElseIf LCase(temp) = "pcq" Then
            FileName = Left(TempImage, Len(TempImage) - 4) & ".tfw"
        End If

        If System.IO.File.Exists(FileName) = False Then
            GenericSubs.ShowMessage("Error reading World file.", 2)
            Exit Sub
        End If
        Text1 = New System.IO.StreamReader(New System.IO.FileStream(FileName, IO.FileMode.Open))

        If TempImage = "" Then
            GenericSubs.ShowMessage("Geo Reference data not set.", 1)
            Exit Sub
        End If

        FileString = Text1.ReadToEnd()
        Text1.Close()

        NPos = InStr(FileString, vbCrLf)
        If NPos > 0 Then
            FileString = Replace(FileString, vbCrLf, vbLf)
        End If

        wTemp(1) = ""
        CharCount = 1
        For fil = 1 To Len(FileString)
            TestChar = Mid(FileString, fil, 1)
            If TestChar <> vbLf Then
                wTemp(CharCount) = wTemp(CharCount) & TestChar
            Else
                CharCount = CharCount + 1
            End If
        Next
        For fil = 1 To 6
            If IsNumeric(wTemp(fil)) Then
                RawReference(fil) = CDbl(wTemp(fil))
            End If
        Next
        BorderLng = 0
        HighN = CDbl(RawReference(6))
        LowE = CDbl(RawReference(5))
        LowN = HighN + (CDbl(RawReference(4)) * Globals.ImageTotalHeight)
        HighE = LowE + (CDbl(RawReference(1)) * Globals.ImageTotalWidth)
        GeoRefPixelX = CDbl(RawReference(1))
        GeoRefPixelY = CDbl(RawReference(4))

        Dim TempLn As Double
        Dim TempLe As Double
        Dim TempHn As Double
        Dim TempHe As Double
        ' The unconverted corner values are kept so the FromImageToJob calls below receive them
        ' before CnvtD is applied.
        TempHn = HighN
        TempHe = HighE
        TempLn = LowN
        TempLe = LowE
        If EngMet <> 2 Then
            Unit = 2
            HighN = CnvtD(HighN)
            HighE = CnvtD(HighE)
            LowN = CnvtD(LowN)
            LowE = CnvtD(LowE)
        End If
        Original_HighN = HighN
        Original_LowN = LowN
        Original_HighE = HighE
        Original_LowE = LowE
        SizeIntX = Globals.ImageTotalWidth
        SizeIntY = Globals.ImageTotalHeight

        AdjLn = LowN
        AdjLe = LowE
        AdjHn = HighN
        AdjHe = HighE

        ' The upper-left (HighN, LowE) and lower-right (LowN, HighE) corners are projected into
        ' the job zone. Each result is copied from SPC_n/SPC_e right after its call, before the
        ' next call overwrites it.
        FromImageToJob(TempHn, TempLe, False)
        PlotULCn = SPC_n
        PlotULCe = SPC_e

        FromImageToJob(TempLn, TempHe, False)
        PlotLRCn = SPC_n
        PlotLRCe = SPC_e

        Original_BorderLng = BorderLng
        Unit = 2
        GeoOrigULCn = RevCnvt(HighN)
        GeoOrigULCe = RevCnvt(LowE)
        formSettings.tULCNorth.Text = FIXStr(GeoOrigULCn, -3)
        formSettings.tULCEast.Text = FIXStr(GeoOrigULCe, -3)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Projects an image-zone northing/easting into the job zone and leaves the result in
    ''' ImageN/ImageE and SPC_n/SPC_e. It always returns True.
    ''' </summary>
    Public Function FromImageToJob(ByVal UTMn As Double, ByVal UTMe As Double, ByVal ScreenCoor As Boolean) As Boolean
        Dim Combo1Index As Int32
        Dim Combo2Index As Int32
        Dim Tneg As Int32
        Dim DatumFrom As Boolean
        Dim CopyLat As Double
        Dim CopyLong As Double
        Dim Tlat As Double
        Dim Tlong As Double

        If ScreenCoor <> True Then
            ImageN = UTMn
            ImageE = UTMe
        End If
        Combo1Index = formSettings.Combo1.SelectedIndex
        Combo2Index = formSettings.Combo2.SelectedIndex
        ' When both combos name the same zone, the values only pass through CnvtD and a mode-2
        ' SPCStart, with no lat/long step.
        If Combo1Index = Combo2Index Then
            Unit = 2
            SPC_n = CnvtD(ImageN)
            SPC_e = CnvtD(ImageE)
            SPC_Select(Combo2Index)
            SPCStart(2, SPC_n, SPC_e, EngMet)
            ImageN = SPC_n
            ImageE = SPC_e
            FromImageToJob = True
            Exit Function
        End If

        ' DatumFrom ends True only when exactly one of the two zones is NAD27. Each NAD27 read
        ' follows its own SPC_Select, so this order of selects matters.
        SPC_Select(Combo1Index)
        If NAD27 = True Then
            DatumFrom = True
        Else
            DatumFrom = False
        End If

        SPC_Select(Combo2Index)
        If DatumFrom = False And NAD27 = False Then
            DatumFrom = False
        ElseIf DatumFrom = False And NAD27 = True Then
            DatumFrom = True
            Tneg = -1
        ElseIf DatumFrom = True And NAD27 = False Then
            DatumFrom = True
            Tneg = 1
        ElseIf DatumFrom = True And NAD27 = True Then
            DatumFrom = False
        End If

        ' The image zone is selected again so that SPCStart(2) turns the northing/easting into
        ' SPC_lat/SPC_long. The job zone is then selected for ImagingLLtoSPC.
        SPC_Select(Combo1Index)
        If DatumFrom = True Then
            SPCStart(2, ImageN, ImageE, 2)
            afxLng = 5
            Tlat = SPC_lat
            Tlong = -SPC_long
            CopyLat = Tlat
            CopyLong = Tlong
            If Tneg = 1 Then
                Tlat = CopyLat
                Tlong = CopyLong
            End If
            SPC_Select(Combo2Index)
            Tlong = -Tlong
            ImagingLLtoSPC(Tlat, Tlong, 1)
        Else
            SPCStart(2, ImageN, ImageE, 2)
            afxLng = 5
            Tlat = SPC_lat
            Tlong = SPC_long
            SPC_Select(Combo2Index)
            ImagingLLtoSPC(Tlat, Tlong, 1)
        End If

        ImageN = SPC_n
        ImageE = SPC_e
        ' SPC_lat/SPC_long are set back to the intermediate geographic position, because
        ' ImagingLLtoSPC may change them.
        SPC_lat = Tlat
        SPC_long = Tlong

        FromImageToJob = True
    End Function

    ''' <summary>
    ''' Shows one slice and makes it the current slice. Row and column are 0-based, so index 5 with
    ''' 3 columns gives temp 4, row 1 and column 1.
    ''' </summary>
    Public Sub LoadImageSlice(ByVal MyIndex As Integer)
        Dim ImageName As String
        Dim CurrentRow As Integer
        Dim CurrentCol As Integer
        Dim temp As Integer

        On Error Resume Next

        ImageW = ImageSliceW(MyIndex)
        ImageH = ImageSliceH(MyIndex)
        temp = MyIndex - 1
        If ImageCols = 0 Then
            DivideByZeroErr("LoadImageSlice:ImageCols=0")
            Exit Sub
        End If
        CurrentRow = Int(temp / CDbl(ImageCols))
        CurrentCol = CInt(temp - (CurrentRow * CDbl(ImageCols)))
        gCurrentRow = CurrentRow
        gCurrentCol = CurrentCol

        ImageName = ImageSlicePath & "_" & CStr(MyIndex) & ".png"
        ' If the PNG is missing, the routine leaves with gCurrentRow/gCurrentCol already updated
        ' but ImageIndex and the display unchanged.
        If System.IO.File.Exists(ImageName) = False Then
            Exit Sub
        End If
        formGPSMain.Game1.Visible = False
        formGPSMain.Game1.DrawBackgroundImage(ImageName, 0, 0, False)
        gShowQuad = CurrentQuad & "_" & CStr(MyIndex)
        formGPSMain.Game1.Visible = True
        formGPSMain.Game1.DrawGetDimensions(ImageW, ImageH)
        ' ImageIndex is set before the regeneration and AddX/AddY calls because they all work from
        ' the current slice.
        ImageIndex = MyIndex
        Files.RegenPoints()
        Files.RegenLines()
        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(0, 0)
        ScrollStartX = 0
        ScrollStartY = 0
        ' The slice's position in the whole image uses slice 1's width and height for every column
        ' and row.
        gSliceTop = AddY()
        gSliceBottom = gSliceTop + ImageH
        gSliceLeft = AddX()
        gSliceRight = gSliceLeft + ImageW
        Files.PlotImportedPoints()
        If formGPSMain.fOverview.Visible = True Then formGPSMain.fOverview.Invalidate()
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Gives the pixel X of the current slice's left edge. Column 2 with slice 1 width 400 gives
    ''' 800.
    ''' </summary>
    Public Function AddX() As Integer
        Dim gCurrentCol As Integer
        gCurrentCol = GetCurrentCol()
        AddX = gCurrentCol * ImageSliceW(1)
    End Function


    Public Function AddY() As Integer
        Dim gCurrentRow As Integer
        gCurrentRow = GetCurrentRow()
        AddY = gCurrentRow * ImageSliceH(1)
    End Function

    ''' <summary>
    ''' Finds the 1-based slice holding an image-wide pixel and stores the pixel's offset inside
    ''' that slice in gGameX/gGameY. With widths 400,400,300, PosX 850 falls in column 3 with offset
    ''' 50.
    ''' </summary>
    Public Function GetGPSQuadSlice(ByVal PosX As Double, ByVal PosY As Double) As Integer
        Dim gCurrentCol As Integer
        Dim fil As Integer
        Dim fil2 As Integer
        Dim gCurrentRow As Integer
        Dim SumH As Long
        Dim SumHTest As Long
        Dim SumW As Long
        Dim SumWTest As Long
        SumW = 0
        SumHTest = 0
        SumWTest = 0
        SumH = 0
        For fil = 1 To ImageCols
            SumWTest = SumWTest + ImageSliceW(fil)
            If PosX >= SumW And PosX < SumWTest Then
                gCurrentCol = fil
                Exit For
            End If
            SumW = SumW + ImageSliceW(fil)
        Next
        ' Row heights come from the first slice of each row. A position past the last column or
        ' row leaves that count at 0, and the offset is then measured from the full width or
        ' height.
        For fil2 = 1 To ImageRows
            SumHTest = SumHTest + ImageSliceH((fil2 - 1) * ImageCols + 1)
            If PosY >= SumH And PosY < SumHTest Then
                gCurrentRow = fil2
                Exit For
            End If
            SumH = SumH + ImageSliceH((fil2 - 1) * ImageCols + 1)
        Next
        GetGPSQuadSlice = ((gCurrentRow - 1) * ImageCols) + gCurrentCol
        gGameX = PosX - SumW
        gGameY = PosY - SumH
    End Function

    ''' <summary>
    ''' Does the reverse of FromImageToJob: the job zone (Combo2) gives lat/long through
    ''' SPCStart(2), and the image zone (Combo1) projects it through ImagingLLtoSPC. The result ends
    ''' in ImageN/ImageE.
    ''' </summary>
    Public Function FromJobToImage(ByVal UTMn As Double, ByVal UTMe As Double, ByVal ScreenCoor As Boolean) As Boolean
        Dim Combo1Index As Integer
        Dim Combo2Index As Integer
        Dim Tlat As Double
        Dim Tlong As Double

        ImageN = UTMn
        ImageE = UTMe
        Combo2Index = formSettings.Combo2.SelectedIndex
        Combo1Index = formSettings.Combo1.SelectedIndex
        If Combo2Index = Combo1Index Then
            Unit = 2
            SPC_n = CnvtD(ImageN)
            SPC_e = CnvtD(ImageE)
            SPC_Select(Combo1Index)
            SPCStart(2, SPC_n, SPC_e, EngMet)
            ImageN = SPC_n
            ImageE = SPC_e
            FromJobToImage = True
            Exit Function
        End If
        SPC_Select(Combo2Index)
        SPCStart(2, ImageN, ImageE, 2)
        afxLng = 5
        Tlat = SPC_lat
        Tlong = SPC_long
        SPC_Select(Combo1Index)
        IsDDMMSS = True
        ImagingLLtoSPC(Tlat, Tlong, 1)
        IsDDMMSS = False
        ImageN = SPC_n
        ImageE = SPC_e
        SPC_lat = Tlat
        SPC_long = Tlong
        FromJobToImage = True
    End Function

    ''' <summary>
    ''' Records a GPS point either once per RecordNow signal in time mode, or whenever the fix has
    ''' moved at least tInterval from the last recorded point in distance mode. The point size comes
    ''' from the selected text in cmbSize.
    ''' </summary>
    Public Sub RecordPoint()
        gKeepFont = "Tahoma"
        gKeepPoints = CLng(formGPSMain.cmbSize.GetItemText(formGPSMain.cmbSize.Items(formGPSMain.cmbSize.SelectedIndex)))
        If formGPSMain.oTime.Checked = True Then
            If RecordNow = True Then
                ' The flag is cleared here, so each signal stores at most one point.
                RecordNow = False
                gKeepN = GPSJobN
                gKeepE = GPSJobE
                gKeepZ = GPSElevation
                gKeepText = AutoPointNum
                gKeepFC = formGPSMain.tRecordText.Text
                gKeepAtt = Now
                formGPSMain.LRecording.Text = "Recording..." & AutoPointNum
                StoreRecordedPoint()
            End If
        ElseIf formGPSMain.oDistance.Checked = True Then
            Dim tLength As Double
            ' The distance is measured from the last stored point, not from the last fix. From
            ' (100,100) to (103,104) gives 5, which records when the interval is 5.
            tLength = Math.Sqrt((gLastN - GPSJobN) ^ 2 + (gLastE - GPSJobE) ^ 2)
            If tLength >= formGPSMain.tInterval.Text Then
                gKeepN = GPSJobN
                gKeepE = GPSJobE
                gKeepZ = GPSElevation
                gKeepText = AutoPointNum
                gKeepFC = formGPSMain.tRecordText.Text
                gKeepAtt = "Distance = " & FIXStr(tLength, -3) & " @ " & Now
                formGPSMain.LRecording.Text = "Recording..." & AutoPointNum
                StoreRecordedPoint()
                gLastN = gKeepN
                gLastE = gKeepE
            End If
        End If
    End Sub

    ''' <summary>
    ''' A recorded point is known by its North/East alone, so it is stored as Enter Point stores its
    ''' points: on Slice 0 with X/Y and offsets 0, where PlotImportedPoints places it on the image.
    ''' </summary>
    Private Sub StoreRecordedPoint()
        ' The current slice is saved and restored so that storing on slice 0 does not change which
        ' slice is shown.
        Dim aSaveNum As Integer = ImageIndex
        gKeepX = 0
        gKeepY = 0
        gKeepFromOffsetX = 0
        gKeepFromOffsetY = 0
        ImageIndex = 0
        StoreNewPoint()
        ImageIndex = aSaveNum
    End Sub

    ''' <summary>
    ''' Draws a breadcrumb with scrolling switched off, so BreadX/BreadY are treated as unscrolled
    ''' positions, and then restores the saved scroll offsets.
    ''' </summary>
    Public Sub DrawBreadCrumbs()
        Dim OffsetX As Integer
        Dim OffsetY As Integer
        Dim BreadHalf As Integer

        ' Half the size centres the ellipse. Size 7 gives half 3, so it spans BreadX-3 to
        ' BreadX+4; a size of 0 or less leaves the half at 0.
        If BreadSize > 0 Then BreadHalf = Int(BreadSize / 2)
        With formGPSMain.Game1
            .DrawBackgroundScrollGetOffsets(OffsetX, OffsetY)
            .DrawBackgroundScrollSetOffsets(0, 0)
            .DrawSetDrawColor(BreadColor)
            .DrawEllipse(BreadX - BreadHalf, BreadY - BreadHalf, BreadSize, BreadSize, True, True)
            .DrawBackgroundScrollSetOffsets(OffsetX, OffsetY)
        End With
    End Sub

    ''' <summary>
    ''' Converts the kept point to lat/long in the selected zone and names its quad. Because of
    ''' CheckQuadLatLong's counter, only every fourth call actually recomputes CurrentQuad.
    ''' </summary>
    Public Sub ComputeQuad()

        SPCStart(2, gKeepN, gKeepE, EngMet)
        CurrentQuad = CheckQuadLatLong(SPC_lat, SPC_long)

    End Sub
End Module
