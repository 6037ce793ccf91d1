''' <summary>
''' Imports comma-separated .asc point files through MenuItem6 and exports points through the panel
''' MenuItem7 opens, then checks the job rows and the written lines. Import stores each usable line
''' as a waypoint named with "[Waypoint]" on the quad its coordinates fall in, then reports a count.
''' Export writes an optional three-line header and one delimited line per point, shaped by the
''' panel's decimal places, scale factor and angle style.
''' </summary>
Public Class ImportExportTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub ImportedPointsAreStoredAsWaypointsAndPlottedOnTheirQuad()
        Dim sJob As String = NewJobOnQuad("Import")
        Dim sAsc As String = MakeAsc("Import", "P1,5044203.88,456287.745,1500,TREE", "no comma here", "P2,5044203.88,456287.745", "P3,5044203.88,456287.745,1500", "P4,5044203.88,456287.745,1500,TREE,OAK")
        ' The file path answers the open dialog, and "OK" dismisses the import report.
        Dim shown = Run(Sub() formGPSMain.MenuItem6.PerformClick(), sAsc, "OK")
        ' Five lines are given, but the one with no comma is skipped, which leaves 4 stored.
        Assert.Equal("Import Report" & vbCrLf & "4 stored." & vbCrLf & "0 seconds to import.", shown.Last)
        Dim pts = Rows(sJob, "SELECT * From Points Order By Point")
        Dim row = pts(0)
        Assert.Equal({"P1[Waypoint]", "O45111E5", "0", "0", "TREE"}, {row("MyText"), row("Quad"), row("Slice"), row("Layer"), row("FCode")})
        Assert.Equal({5044203.88, 456287.745, 1500.0}, {row("North"), row("East"), row("Elev")})
        ' Lines of two and three commas, and commas in the feature code.
        Assert.Equal({"P2[Waypoint]|5044203.88|456287.745|-999|", "P3[Waypoint]|5044203.88|456287.745|1500|", "P4[Waypoint]|5044203.88|456287.745|1500|TREE,OAK"},
                     pts.Skip(1).Select(Function(r) String.Join("|", r("MyText"), r("North"), r("East"), r("Elev"), r("FCode"))))

        TapOverview(4)
        Assert.Equal(4, ImageIndex)
        ' The imported points fall in slice 4 at pixel (24, 140), drawn in violet.
        Assert.Equal(Color.DarkViolet.ToArgb, MapPixel(24, 140))
        ' After the MenuItem41 click, reloading slice 4 leaves the point undrawn. The item is
        ' clicked again afterwards.
        Run(Sub() formGPSMain.MenuItem41.PerformClick())
        TapOverview(3)
        TapOverview(4)
        Assert.Equal(TileColor(4).ToArgb, MapPixel(24, 140))
        Run(Sub() formGPSMain.MenuItem41.PerformClick())

        ' Each stored point plays its sound, and twenty of them end the program if two play at once.
        Dim sMany() As String = Enumerable.Range(1, 20).Select(Function(i) "M" & i & ",5044203.88,456287.745,1500,TREE").ToArray
        Assert.StartsWith("Import Report" & vbCrLf & "20 stored.", Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("Many", sMany), "OK").Last)
        ' The wait gives the queued sounds time to play before the check that the app still runs.
        Threading.Thread.Sleep(3000)
        Assert.True(App.Running)
    End Sub

    <Fact>
    Public Sub ExportWritesThePointsInTheChosenFormat()
        NewJob("ExportEmpty")
        Assert.Equal({"Save As", "Nothing to export."}, Run(Sub()
                                                     formGPSMain.MenuItem7.PerformClick()
                                                     formGPSMain.ExportEntire.PerformClick()
                                                 End Sub, IO.Path.Combine(Folder, "Empty.asc"), "OK"))
        Dim sJob As String = NewJob("Export")
        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("Export", "P1,5044203.88,456287.745,1500,TREE"), "OK")
        Dim sFile As String = IO.Path.Combine(Folder, "Export.asc")
        Run(Sub()
                formGPSMain.MenuItem7.PerformClick()
                formGPSMain.DecimalPlaces.Text = "3"
                formGPSMain.ExportEntire.PerformClick()
            End Sub, sFile)
        Dim sLines() As String = IO.File.ReadAllLines(sFile)
        Assert.StartsWith(sJob & " exported from ", sLines(0))
        Assert.Equal("1 records.", sLines(1))
        Assert.Equal("Point,North,East,Elev,Zone,Annotation,Quad,Slice,Layer,Code,Attributes,Click N,Click E,Units,Latitude,Longitude", sLines(2))
        ' Imported points carry no click position or latitude/longitude, so those columns are
        ' zero. Units 2 and zone 12 come from the job.
        Assert.Equal("1,5044203.880,456287.745,1500.000,12,P1[Waypoint],O45111E5,0,0,TREE,,0.000,0.000,2,  0°00'00.00000"",  0°00'00.00000""", sLines(3))
        Assert.False(Ui(Function() formGPSMain.fExport.Visible))

        Run(Sub()
                formGPSMain.MenuItem7.PerformClick()
                formGPSMain.cmbDelimiter.SelectedIndex = 1
                formGPSMain.ExportHeader.Checked = False
                formGPSMain.DecimalPlaces.Text = "1"
                formGPSMain.ScaleFactor.Text = "2"
                formGPSMain.oDecDeg.Checked = True
                formGPSMain.ExportEntire.PerformClick()
            End Sub, sFile, "OK")
        ' With a tab delimiter and no header, scale factor 2 multiplies only northing and easting.
        ' So 5044203.88 × 2 = 10088407.76 gives "10088407.8", and 456287.745 × 2 = 912575.49 gives
        ' "912575.5", while the elevation stays 1500.0.
        Assert.Equal({String.Join(vbTab, "1", "10088407.8", "912575.5", "1500.0", "12", "P1[Waypoint]", "O45111E5", "0", "0", "TREE", "", "0.0", "0.0", "2", "0", "0")}, IO.File.ReadAllLines(sFile))

        Run(Sub()
                formGPSMain.MenuItem7.PerformClick()
                formGPSMain.Button1.PerformClick()
            End Sub)
        Assert.False(Ui(Function() formGPSMain.fExport.Visible))
    End Sub
End Class
