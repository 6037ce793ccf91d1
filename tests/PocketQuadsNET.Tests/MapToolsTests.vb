''' <summary>
''' Exercises the tap-distance inverse, the layer panel and the settings form against the test quad,
''' where 100 pixels span 1000 units. Inverse joins azimuth, bearing, distance and note with "|" so
''' a whole readout can be compared in one assert. The settings test changes units, zone, tap
''' radius, refresh rate and auto-load, then sets the zone back to 12, the radius to 100, the rate
''' to 1 and auto-load to True.
''' </summary>
Public Class MapToolsTests
    Public Sub New()
        App.Start()
    End Sub

    Private Function Inverse() As String
        Return Ui(Function() String.Join("|", formGPSMain.LAzimuth.Text, formGPSMain.LBearing.Text, formGPSMain.LDistance.Text, formGPSMain.LNote.Text))
    End Function

    <Fact>
    Public Sub TapDistanceMeasuresBetweenTapsAndWaypoints()
        NewJobOnQuad("TapDistance")
        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("TapDistance", "P2,5050000,453000,1400,ROCK"), "OK")
        Run(Sub()
                formGPSMain.MenuItem19.PerformClick()
                Tap(formGPSMain.Game1, 100, 360)
            End Sub)
        Assert.Equal("Tap", Ui(Function() formGPSMain.LNote.Text))
        Run(Sub() Tap(formGPSMain.Game1, 100, 460))
        ' From (100, 360) to (100, 460) is 100 pixels south, which is 1000 units at azimuth 180.
        Assert.Equal("180°00'00""|S   0°00'00"" E|1000.000|Tap to Tap", Inverse())
        Assert.Equal(Color.Red.ToArgb, MapPixel(100, 460))

        Run(Sub()
                ' With the first point held, (100, 460) stays the start. So (200, 460) is 1000 due
                ' east, and (200, 560) is 1000 east and 1000 south, giving 1414.214 at 135°.
                formGPSMain.cbHoldFirst.Checked = True
                Tap(formGPSMain.Game1, 200, 460)
            End Sub)
        Assert.Equal(" 90°00'00""|N  90°00'00"" E|1000.000|Tap to Tap", Inverse())
        Run(Sub() Tap(formGPSMain.Game1, 200, 560))
        Assert.Equal("135°00'00""|S  45°00'00"" E|1414.214|Tap to Tap", Inverse())

        Run(Sub()
                formGPSMain.cbHoldFirst.Checked = False
                ' Button3 lets the next tap pick a nearby waypoint. P2, imported at 5050000 N,
                ' 453000 E, sits at pixel (200, 260), so the tap at (203, 262) selects it.
                formGPSMain.Button3.PerformClick()
                Tap(formGPSMain.Game1, 203, 262)
                Tap(formGPSMain.Game1, 200, 360)
            End Sub)
        Assert.Equal("180°00'00""|S   0°00'00"" E|1000.000|P2 to Tap", Inverse())
        Run(Sub()
                formGPSMain.Button3.PerformClick()
                formGPSMain.MenuItem19.PerformClick()
            End Sub)
        Assert.Equal({"", "Done."}, Ui(Function() {formGPSMain.LNote.Text, formGPSMain.tInfo.Text}))
    End Sub

    <Fact>
    Public Sub LayersHideTheirPointsAndChooseTheImportLayer()
        Dim sJob As String = NewJobOnQuad("Layers")
        Run(Sub()
                formGPSMain.MenuItem15.PerformClick()
                ' The import layer is chosen before importing, so P2 is stored on layer 5.
                formLayers.cmbImportLayer.SelectedIndex = 5
            End Sub)
        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("Layers", "P2,5050000,453000,1400,ROCK"), "OK")
        Assert.Equal("5", Rows(sJob, "SELECT * From Points").Single()("Layer"))
        Run(Sub() formLayers.cRegen.PerformClick())
        Assert.Equal(Color.DarkViolet.ToArgb, MapPixel(200, 260))
        Run(Sub()
                ' Unticking layer 5 and regenerating leaves the tile colour where P2 was. Ticking
                ' it again redraws P2, and the import layer goes back to 0.
                formLayers.cbLayer5.Checked = False
                formLayers.cRegen.PerformClick()
            End Sub)
        Assert.Equal(TileColor(1).ToArgb, MapPixel(200, 260))
        Run(Sub()
                formLayers.cbLayer5.Checked = True
                formLayers.cRegen.PerformClick()
                formLayers.cmbImportLayer.SelectedIndex = 0
            End Sub)
        Assert.Equal(Color.DarkViolet.ToArgb, MapPixel(200, 260))
    End Sub

    <Fact>
    Public Sub SettingsChooseTheZonesUnitsTapRadiusRefreshRateAndQuadLoading()
        NewJobOnQuad("Settings")
        Run(Sub()
                formGPSMain.MenuItem13.PerformClick()
                ' Settings is opened, closed and opened again, and the second opening must still
                ' show the form with its 64 zone entries.
                formSettings.Close()
                formGPSMain.MenuItem13.PerformClick()
            End Sub)
        Assert.True(Ui(Function() formSettings.Visible AndAlso formSettings.Combo2.Items.Count = 64))
        ' Index 2 sets EngMet to 3 and unloads the current quad, so the quad is loaded again.
        Run(Sub() formSettings.Combo3.SelectedIndex = 2)
        Assert.Equal({"3", ""}, {CStr(EngMet), CurrentQuad})
        Run(Sub() formGPSMain.MenuItem2.PerformClick(), MakeQuad())
        Run(Sub()
                formGPSMain.MenuItem42.PerformClick()
                Tap(formGPSMain.Game1, 200, 260)
            End Sub)
        ' In these units, 5050000 × 3937/1200 = 16568208.333 and 453000 × 3937/1200 = 1486217.500.
        Assert.Equal({"16568208.333", "1486217.500"}, Ui(Function() {formGPSMain.LTapDataNorth.Text, formGPSMain.LTapDataEast.Text}))
        Run(Sub() formSettings.Combo3.SelectedIndex = 1)
        Run(Sub() formGPSMain.MenuItem2.PerformClick(), MakeQuad())
        Run(Sub()
                ' Index 62 picks another zone for the same tap, and index 12 is restored
                ' afterwards.
                formSettings.Combo2.SelectedIndex = 62
                Tap(formGPSMain.Game1, 200, 260)
            End Sub)
        Assert.Equal({"437362.304", "243998.540"}, Ui(Function() {formGPSMain.LTapDataNorth.Text, formGPSMain.LTapDataEast.Text}))
        Run(Sub()
                formSettings.Combo2.SelectedIndex = 12
                formGPSMain.MenuItem42.PerformClick()
            End Sub)

        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("Radius", "P2,5050000,453000,1400,ROCK"), "OK")
        Run(Sub()
                formSettings.tScreenTapRad.Text = "50"
                formGPSMain.MenuItem18.PerformClick()
                ' With a 50-pixel radius, the tap 3 pixels from P2 opens the edit form. The second
                ' nearby tap after closing it must leave the form closed.
                Tap(formGPSMain.Game1, 203, 262)
            End Sub)
        Wait(Function() Ui(Function() formEdit.Visible))
        Run(Sub()
                formEdit.Close()
                Tap(formGPSMain.Game1, 206, 264)
            End Sub)
        Threading.Thread.Sleep(500)
        Assert.False(Ui(Function() formEdit.Visible))
        Run(Sub()
                formSettings.tScreenTapRad.Text = "100"
                formGPSMain.MenuItem18.PerformClick()
            End Sub)

        Run(Sub() formSettings.cRefreshRate.PerformClick(), "2.5")
        ' The zero entry is refused and the 2.5 s rate stays, which is 2500 ms. Then "1" sets the
        ' rate back.
        Run(Sub() formSettings.cRefreshRate.PerformClick(), "0")
        Assert.Equal(2500, Ui(Function() formGPS.GPSTimer.Interval))
        Run(Sub() formSettings.cRefreshRate.PerformClick(), "1")

        Dim sValue As String = Nothing
        ' Unticking auto-load stores "False" in the registry and keeps MenuItem2 from loading the
        ' quad. The second click stores "True" again.
        Run(Sub() Click(formSettings.cbAutoLoad))
        Assert.True((New RegAccess).GetValue("Settings", "AutoQuadLoad", sValue))
        Assert.Equal("False", sValue)
        Run(Sub()
                CurrentQuad = ""
                formGPSMain.MenuItem2.PerformClick()
            End Sub, MakeQuad())
        Assert.Equal("", CurrentQuad)
        Run(Sub() Click(formSettings.cbAutoLoad))
        Assert.True((New RegAccess).GetValue("Settings", "AutoQuadLoad", sValue))
        Assert.Equal("True", sValue)
    End Sub
End Class
