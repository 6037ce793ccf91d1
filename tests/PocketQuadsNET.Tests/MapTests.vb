''' <summary>
''' Checks quad-sheet loading, slice switching, panning, annotation, line drawing and tap readouts
''' on the main map. The test quad's upper-left corner is 5052600 N, 451000 E and each pixel spans
''' 10 units. So with no pan, a tap at (x, y) reads 451000 + 10x E and 5052600 - 10y N. TapOverview
''' loads another slice. A tile colour at a pixel means nothing is drawn there, while black or
''' violet marks a stored item. A drag past an edge is clamped to the slice image.
''' </summary>
Public Class MapTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub LoadQuadSheetShowsSliceOneTheOverviewLoadsAnotherAndTheScaleMenuSetsTheScale()
        NewJobOnQuad("Quad")
        Ui(Sub()
               Assert.Equal({"O45111E5", "1", "24", "True"}, {CurrentQuad, CStr(ImageIndex), CStr(MapScale), CStr(formGPSMain.MenuItem21.Checked)})
               Assert.Equal({"5052600.000", "451000.000"}, {formSettings.tULCNorth.Text, formSettings.tULCEast.Text})
           End Sub)
        ' Slice 1 starts unpanned, so pixel (100, 100) shows its plain tile colour.
        Assert.Equal(TileColor(1).ToArgb, MapPixel(100, 100))
        TapOverview(2)
        Assert.Equal(2, ImageIndex)
        Assert.Equal(TileColor(2).ToArgb, MapPixel(100, 100))
        ' The file label changes after the slice loads, so it is polled.
        Wait(Function() Ui(Function() formGPSMain.LFileName.Text) = "O45111E5_2")
        ToolbarClick(formGPSMain.btnOverview)
        ' Two overview-button clicks leave the overview panel visible and slice 2 loaded.
        ToolbarClick(formGPSMain.btnOverview)
        Assert.Equal({"2", "True"}, Ui(Function() {CStr(ImageIndex), CStr(formGPSMain.fOverview.Visible)}))

        ' Each scale menu item must set MapScale and become checked. 24 is clicked last to leave
        ' the default.
        For Each item In {(formGPSMain.MenuItem22, 100), (formGPSMain.MenuItem23, 250), (formGPSMain.MenuItem21, 24)}
            Run(Sub() item.Item1.PerformClick())
            Assert.Equal(item.Item2, MapScale)
            Assert.True(item.Item1.Checked)
        Next
    End Sub

    <Fact>
    Public Sub DraggingAndTheArrowKeysPanTheMapWithinTheSlice()
        NewJobOnQuad("Pan")
        Run(Sub()
                Mouse(formGPSMain.Game1, 100, 100, "Down", "Move")
                Mouse(formGPSMain.Game1, 60, 40, "Move", "Up")
            End Sub)
        ' Dragging 40 left and 60 up pans the view by 40 and 60.
        Assert.Equal({40, 60}, Offsets())
        Run(Sub()
                Mouse(formGPSMain.Game1, 400, 400, "Down", "Move")
                Mouse(formGPSMain.Game1, 0, 0, "Move", "Up")
            End Sub)
        ' A drag far past the corner stops at the image size minus the visible background, which
        ' is the largest allowed offset.
        Dim iEdge() As Integer = {CInt(ImageW - BackgroundW), CInt(ImageH - BackgroundH)}
        Assert.Equal(iEdge, Offsets())
        Ui(Sub()
               With formGPSMain
                   ' At the largest offset, the visible area must still reach the image's right
                   ' and bottom edges, and the info text must sit above the toolbar.
                   Assert.True(iEdge(0) + Math.Min(.Game1.Right, .ClientSize.Width) >= ImageW)
                   Assert.True(iEdge(1) + Math.Min(.Game1.Bottom, .ToolBar1.Top) >= ImageH)
                   Assert.True(.tInfo.Top + .tInfo.Font.Height <= .ToolBar1.Top)
                   .ActiveControl = .Game1
               End With
           End Sub)
        Key(Keys.Left)
        ' Left and Up each move the view back 10 from the clamped corner.
        Key(Keys.Up)
        Assert.Equal({iEdge(0) - 10, iEdge(1) - 10}, Offsets())
        Key(Keys.Up)
        Key(Keys.Down)
        Assert.Equal({iEdge(0) - 10, iEdge(1) - 10}, Offsets())
        Key(Keys.Right)
        Key(Keys.Down)
        Assert.Equal({iEdge(0) - 10, iEdge(1) - 10}, Offsets())
    End Sub

    <Fact>
    Public Sub TapsAnnotateTextPointsAndDrawLinesOnTheLineLayer()
        Dim sJob As String = NewJobOnQuad("Annotate")
        Run(Sub()
                formGPSMain.btn4Dir.Pushed = False
                Tap(formGPSMain.Game1, 100, 120)
            End Sub)
        Ui(Sub()
               Assert.True(formGPSMain.fAnnotate.Visible)
               ' A tap at (100, 120) reads 451000 + 1000 = 452000 E and 5052600 - 1200 = 5051400
               ' N. The text field is prefilled with the next point number.
               Assert.Equal({"5051400.000 N", "452000.000 E", "1"}, {formGPSMain.LNorth.Text, formGPSMain.LEast.Text, formGPSMain.tUserText.Text})
           End Sub)
        Run(Sub()
                formGPSMain.tUserText.Text = "Oak"
                formGPSMain.cDisplay.PerformClick()
            End Sub)
        Dim pt = Rows(sJob, "SELECT * From Points").Single
        ' The annotation is stored in slice 1, layer 0, with its pixel, a zero offset and the
        ' tapped coordinates.
        Assert.Equal({"Oak[Waypoint]", "O45111E5", "1", "0"}, {pt("MyText"), pt("Quad"), pt("Slice"), pt("Layer")})
        Assert.Equal({100, 120, 0, 0}, {pt("X"), pt("Y"), pt("OffsetX"), pt("OffsetY")})
        Assert.Equal({5051400.0, 452000.0}, {pt("ClickN"), pt("ClickE")})
        Assert.Equal(Color.Black.ToArgb, MapPixel(100, 120))

        Run(Sub()
                formGPSMain.MenuItem14.PerformClick()
                ' Lines go to layer 3. With text mode off, each tap after the first adds a segment
                ' from the previous tap.
                formLineSettings.cmbLineLayer.SelectedIndex = 3
                formGPSMain.btnText.Pushed = False
                Tap(formGPSMain.Game1, 50, 300)
                Tap(formGPSMain.Game1, 250, 300)
                Tap(formGPSMain.Game1, 250, 500)
                formGPSMain.btnText.Pushed = True
                formGPSMain.btn4Dir.Pushed = True
                ' DrawLines is cleared so later taps start no line.
                DrawLines = False
            End Sub)
        Dim lines = Rows(sJob, "SELECT * From Lines Order By Line")
        Assert.Equal({"50,300,250,300,3", "250,300,250,500,3"}, lines.Select(Function(l) String.Join(",", l("FromX"), l("FromY"), l("ToX"), l("ToY"), l("Layer"))))
        Assert.Equal(Color.Black.ToArgb, MapPixel(150, 300))
        Assert.Equal(Color.Black.ToArgb, MapPixel(250, 400))

        TapOverview(2)
        ' Slice 2 shows none of slice 1's drawing. Returning to slice 1 redraws the text and both
        ' segments from the database.
        Assert.Equal(TileColor(2).ToArgb, MapPixel(150, 300))
        TapOverview(1)
        Assert.Equal({Color.Black.ToArgb, Color.Black.ToArgb, Color.Black.ToArgb}, {MapPixel(100, 120), MapPixel(150, 300), MapPixel(250, 400)})
    End Sub

    <Fact>
    Public Sub TapDataShowsTheCoordinatesOfTheTappedSpot()
        NewJobOnQuad("TapData")
        Run(Sub()
                formGPSMain.MenuItem42.PerformClick()
                formGPSMain.btn4Dir.Pushed = True
                Hover(formGPSMain.Game1, 150, 200)
                Tap(formGPSMain.Game1, 200, 260)
            End Sub)
        ' The hover at (150, 200) changes nothing, and the tap at (200, 260) reads 453000 E,
        ' 5050000 N.
        Assert.Equal({"5050000.000", "453000.000", " 45°36'07.03384""", "111°36'09.63004"""}, Ui(Function() {formGPSMain.LTapDataNorth.Text, formGPSMain.LTapDataEast.Text, formGPSMain.LTapDataLat.Text, formGPSMain.LTapDataLong.Text}))
        Run(Sub() formGPSMain.MenuItem42.PerformClick())
        Assert.False(Ui(Function() formGPSMain.fTapData.Visible))
    End Sub
    <Fact>
    Public Sub LoadQuadSheetRefusesAnIncompleteSheetAndReportsAMissingWorldFile()
        NewJob("BadQuad")
        Dim sBad As String = IO.Path.Combine(Folder, "Bad.pcq"), sNoWorld As String = IO.Path.Combine(Folder, "NoWorld.pcq")
        ' Two columns by two rows need four image lines, but only three are given.
        IO.File.WriteAllText(sBad, "cols=2" & vbLf & "rows=2" & vbLf & "505,700" & vbLf & "505,700" & vbLf & "505,700" & vbLf)
        ' One image line is given, but no world file exists for it.
        IO.File.WriteAllText(sNoWorld, "cols=1" & vbLf & "rows=1" & vbLf & "505,700" & vbLf)
        Assert.Equal({"Open", "Invalid Image(s) or Image(s) missing!"}, Run(Sub() formGPSMain.MenuItem2.PerformClick(), sBad, "OK"))
        Assert.Equal({"Open", "Error reading World file."}, Run(Sub() formGPSMain.MenuItem2.PerformClick(), sNoWorld, "OK"))
    End Sub
End Class
