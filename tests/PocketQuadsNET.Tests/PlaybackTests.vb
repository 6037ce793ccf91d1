''' <summary>
''' Runs GPS playback from /My Documents/GPSTest.txt via MenuItem29 and checks map tracking,
''' breadcrumbs, the recorder, stakeout and the missing-quad stop. StartPlayback takes
''' "latitude,longitude" text, and the simulated fix then stays at that one place. In zone 12,
''' 45.55,-111.56 is 5044203.88 N, 456287.745 E. Each test turns playback off with MenuItem29 and
''' clears the options it set, because every test shares the one app, and Errors must stay empty
''' after the longer runs.
''' </summary>
Public Class PlaybackTests
    Public Sub New()
        App.Start()
    End Sub

    ''' <summary>The latitude and longitude of a job-zone northing and easting, for the test file.</summary>
    Private Function LatLong(ByVal dNorth As Double, ByVal dEast As Double) As String
        Return Ui(Function()
                      ' SPCStart runs on the UI thread with zone argument 2 and the current units,
                      ' and it leaves its results in SPC_lat and SPC_long. The "R" format keeps
                      ' the doubles exact in the text, and the minus sign marks the western
                      ' longitude.
                      SPCStart(2, dNorth, dEast, EngMet)
                      Return SPC_lat.ToString("R") & ",-" & SPC_long.ToString("R")
                  End Function)
    End Function

    <Fact>
    Public Sub GpsDataTestLoadsTheQuadAndSliceCentresTheMapAndDropsBreadCrumbs()
        NewJob("Playback")
        IO.File.Delete("/My Documents/GPSTest.txt")
        ' With the file gone, "Yes" answers the first prompt and the not-found message follows, so
        ' GPS must stay off.
        Assert.Equal("GPSTest.txt file not found.", Run(Sub() formGPSMain.MenuItem29.PerformClick(), "Yes", "OK").Last)
        Assert.False(Ui(Function() formGPSMain.MenuItem29.Checked OrElse GPSOn))
        Run(Sub() formLineSettings.cbBreadCrumbs.Checked = True)
        ' 451240 E is 240 units, or 24 pixels, right of the quad's west edge, which puts the fix
        ' in slice 3 at pixel (24, 350).
        StartPlayback(LatLong(5042100, 451240))
        Assert.True(Ui(Function() formGPSMain.MenuItem29.Checked AndAlso GPSOn))
        Wait(Function() Ui(Function() CurrentQuad = "O45111E5" AndAlso ImageIndex = 3 AndAlso sprX.X = 16))
        ' The map centres the fix vertically, so the pan is 350 less half the background height.
        ' The x pan stays 0.
        Dim iY As Integer = CInt(350 - BackgroundH / 2)
        Assert.Equal({0, iY}, Offsets())
        ' The cursor sprite sits 8 left of and 7 above the fix's screen point (24, 350 - iY).
        Assert.Equal({16, 350 - iY - 7}, Ui(Function() {sprX.X, sprX.Y}))
        ' With breadcrumbs on, a crumb is drawn at the fix.
        Assert.Equal(Color.MediumSeaGreen.ToArgb, MapPixel(24, 350))
        Threading.Thread.Sleep(700)
        Run(Sub()
                formGPSMain.MenuItem29.PerformClick()
                formLineSettings.cbBreadCrumbs.Checked = False
            End Sub)
        Assert.False(Ui(Function() formGPSMain.MenuItem29.Checked OrElse formGPSMain.GPSTestTimer.Enabled OrElse GPSOn))
        Assert.Empty(Errors)
    End Sub

    <Fact>
    Public Sub TheRecorderStoresPointsByTimeAndByDistance()
        Dim sJob As String = NewJob("Recorder")
        StartPlayback("45.55,-111.56")
        Assert.Equal({"Invalid Interval."}, Run(Sub()
                                                    ' As in a run where recording comes first.
                                                    gKeepPoints = 0
                                                    formGPSMain.MenuItem28.PerformClick()
                                                    ' An empty interval must be refused with "Invalid
                                                    ' Interval.".
                                                    formGPSMain.tInterval.Text = ""
                                                    formGPSMain.cRecord.PerformClick()
                                                End Sub, "OK"))
        Run(Sub()
                Assert.Equal("Start", formGPSMain.cRecord.Text)
                formGPSMain.tInterval.Text = "1"
                formGPSMain.cRecord.PerformClick()
            End Sub)
        ' One-second timed recording must store at least two points before it is stopped.
        Wait(Function() Rows(sJob, "SELECT * From Points").Count >= 2)
        Run(Sub() formGPSMain.cRecord.PerformClick())
        Assert.Equal({"Start", ""}, Ui(Function() {formGPSMain.cRecord.Text, formGPSMain.LRecording.Text}))
        Dim iTimed As Integer = Rows(sJob, "SELECT * From Points").Count
        Run(Sub()
                formGPSMain.oDistance.Checked = True
                formGPSMain.cRecord.PerformClick()
            End Sub)
        ' Switching to distance mode shows "m" and a 20 interval.
        Assert.Equal({"m", "20"}, Ui(Function() {formGPSMain.Label9.Text, formGPSMain.tInterval.Text}))
        ' Since the fix never moves, distance mode stores only its first point during this wait,
        ' which is checked as iTimed + 1 below.
        Threading.Thread.Sleep(1500)
        Run(Sub()
                formGPSMain.cRecord.PerformClick()
                formGPSMain.oTime.Checked = True
                formGPSMain.cBack.PerformClick()
                formGPSMain.MenuItem29.PerformClick()
            End Sub)
        Dim rs = Rows(sJob, "SELECT * From Points Order By Point")
        Assert.Equal(iTimed + 1, rs.Count)
        For Each r In rs
            Assert.Equal(5044203.88, CDbl(r("North")), 3)
            Assert.Equal(456287.745, CDbl(r("East")), 3)
            Assert.Equal("GPS Point", r("FCode"))
            ' Each point's Points column holds the size combo's text.
            Assert.Equal(Ui(Function() formGPSMain.cmbSize.Text), CStr(r("Points")))
        Next
        ' The slice is reloaded: each point is drawn where the GPS cursor was, none at the top left.
        TapOverview(1)
        TapOverview(4)
        ' Slice 4 shows the points at (24, 140) and nothing at (1, 1).
        Assert.Equal({Color.DarkViolet.ToArgb, TileColor(4).ToArgb}, {MapPixel(24, 140), MapPixel(1, 1)})
        Assert.Equal({"1", "2"}, rs.Take(2).Select(Function(r) r("MyText")))
        ' Timed points keep a date in Att, while the distance point keeps a "Distance = " note.
        Assert.True(IsDate(rs(0)("Att")))
        Assert.StartsWith("Distance = ", CStr(rs.Last()("Att")))
    End Sub

    <Fact>
    Public Sub StakeoutGuidesToAWaypointFoundByNameOrByTap()
        NewJob("Stakeout")
        ' P3 has the fix's easting and lies 1000 south of it, at 5043203.88 against 5044203.88.
        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("Stakeout", "P3,5043203.88,456287.745,1500,TREE"), "OK")
        StartPlayback("45.55,-111.56")
        ToolbarClick(formGPSMain.btnStake)
        Assert.True(Ui(Function() formGPSMain.fStakeout.Visible))
        Assert.Equal({"Waypoint P9 not found."}, Run(Sub()
                                                         formGPSMain.tStakePt.Text = "P9"
                                                         formGPSMain.cGo.PerformClick()
                                                     End Sub, "OK"))
        Run(Sub()
                formGPSMain.tStakePt.Text = "P3"
                formGPSMain.cGo.PerformClick()
            End Sub)
        ' With cbNE ticked, the two labels hold the north/south and east/west offsets instead of
        ' azimuth and distance.
        Wait(Function() Ui(Function() formGPSMain.LStakeAz.Text = "1000.000 S" AndAlso formGPSMain.LStakeDist.Text = "0.000 E"))
        Assert.Equal("Stop", Ui(Function() formGPSMain.cGo.Text))
        Run(Sub()
                formGPSMain.cbNE.Checked = False
                formGPSMain.oRefNorth.Checked = True
            End Sub)
        ' Unticked, the labels show azimuth 180° and distance 1000. Then cbBg turns the azimuth
        ' into the bearing S 0° E while gNavAzimuth stays 180.
        Wait(Function() Ui(Function() formGPSMain.LStakeAz.Text = "180°00'00""" AndAlso formGPSMain.LStakeDist.Text = "1000.000"))
        Run(Sub() formGPSMain.cbBg.Checked = True)
        Wait(Function() Ui(Function() formGPSMain.LStakeAz.Text = "S   0°00'00"" E"))
        Assert.Equal(180.0, gNavAzimuth, 3)

        Run(Sub()
                formGPSMain.cGo.PerformClick()
                ' cTap hides the stakeout panel and releases the stake and direction buttons so
                ' the next map tap picks a waypoint.
                formGPSMain.cTap.PerformClick()
            End Sub)
        Assert.False(Ui(Function() formGPSMain.fStakeout.Visible OrElse formGPSMain.btnStake.Pushed OrElse formGPSMain.btn4Dir.Pushed))
        Run(Sub()
                Dim iOffset = Offsets()
                ' P3 is drawn at image pixel (24, 240), so the current pan is subtracted to get
                ' the screen point.
                Tap(formGPSMain.Game1, 24 - iOffset(0), 240 - iOffset(1))
            End Sub)
        Assert.Equal({"P3", "True", "True"}, Ui(Function() {formGPSMain.tStakePt.Text, CStr(formGPSMain.fStakeout.Visible), CStr(formGPSMain.btnStake.Pushed)}))
        Run(Sub()
                formGPSMain.MenuItem29.PerformClick()
                formGPSMain.cbNE.Checked = True
                formGPSMain.cbBg.Checked = False
                formGPSMain.oRefMomentum.Checked = True
                formGPSMain.btn4Dir.Pushed = True
            End Sub)
        ToolbarClick(formGPSMain.btnStake)
        ' With GPS off, the stakeout button hides the panel and leaves Go ready.
        Assert.Equal({"Go", "False"}, Ui(Function() {formGPSMain.cGo.Text, CStr(formGPSMain.fStakeout.Visible)}))
        Assert.Empty(Errors)
    End Sub
    <Fact>
    Public Sub AMissingQuadStopsTheGpsWhenSettingsSaySo()
        NewJob("NoQuad")
        Run(Sub() formSettings.cbStopNoQuad.Checked = True)
        StartPlayback("46.05,-112.3")
        ' The stop message comes without any click here, so Await waits for it and answers OK.
        Dim shown = Await("OK")
        Run(Sub() formSettings.cbStopNoQuad.Checked = False)
        ' The quad name in the path may be empty, so the pattern accepts either form.
        Assert.Matches("^The Quad Sheet \r\n/My Documents/Quads/(O46112A3)?\.pcq\r\ncould not be found\.\r\nGPS has been stopped\.$", shown.Single)
        Assert.False(Ui(Function() formGPSMain.MenuItem29.Checked OrElse formGPSMain.GPSTestTimer.Enabled OrElse GPSOn))
        Assert.Equal({"GPS Off", "Start GPS"}, Ui(Function() {formGPS.lComStatus.Text, formGPSMain.MenuItem25.Text}))
        Run(Sub() formGPSMain.MenuItem29.PerformClick())
    End Sub
End Class
