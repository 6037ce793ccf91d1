''' <summary>
''' Tests GameWindow against a real form shown by NewGame, reading results either from the screen or
''' from the private back buffer and background bitmaps. The tests cover the timer-driven game loop,
''' background loading, scrolling, zooming and redrawing, and collision, edge and mouse events. They
''' also cover vector and text drawing and the AZ bearing helper. Each test builds its own window,
''' because NewGame disposes any form left open by an earlier test.
''' </summary>
Public Class GameWindowTests
    Private ReadOnly Black As Integer = Color.Black.ToArgb

    <Fact>
    Public Sub GameLoopDrawsSpritesOnTheWindowAndErasesThemFromTheBuffer()
        ' Strip(64, 1, Black) is a 64 by 64 black bitmap, so the loaded background covers the
        ' whole 64 by 48 window.
        Dim gw = NewGame(64, 48)
        gw.DrawBackgroundImage(Strip(64, 1, Color.Black), 0, 0, False)
        ' Strip(16, 2, Red, Lime) is 32 by 16: two 16 by 16 frames side by side, read as 2 frames
        ' of 16 by 16 with 2 to a row.
        Dim spr As New Sprite(Strip(16, 2, Color.Red, Color.Lime), 0, 0, 2, 16, 16, 2)
        ' With FrameSpeed 1 the frame changes on every tick, so by the time the screen is read
        ' either colour may be showing.
        spr.X = 8 : spr.Y = 8 : spr.FrameSpeed = 1
        gw.SpriteAdd(spr)
        Dim iFired As Integer
        AddHandler gw.TimerFired, Sub() iFired += 1

        gw.TimerStartTimer(20)
        ' Pump keeps the message loop running so the timer can fire; it gives up after 5 seconds.
        Pump(Function() iFired >= 3)
        gw.TimerStopTimer()
        ' The count is taken right after the stop, then 100 ms more are pumped; if the count is
        ' still equal, no tick arrived after TimerStopTimer.
        Dim iStopped As Integer = iFired
        Threading.Thread.Sleep(100) : Application.DoEvents()

        Assert.True(iStopped >= 3)
        Assert.Equal(iStopped, iFired)
        Assert.InRange(gw.TimerGetFrameRate(), 1, 1000)
        ' The sprite at 8,8 covers 8 to 23 each way, so 16,16 is inside it and 40,40 only shows
        ' the background.
        Assert.Contains(ScreenPixel(gw, 16, 16), {Color.Red.ToArgb, Color.Lime.ToArgb})
        Assert.Equal(Black, ScreenPixel(gw, 40, 40))
        ' The buffer is black again where the sprite was shown, because the loop erases sprites
        ' from the buffer after putting them on screen.
        Assert.Equal(Black, BackBuffer(gw).GetPixel(16, 16).ToArgb)
    End Sub

    <Fact>
    Public Sub BackgroundLoadsScrollsZoomsAndRedrawsFromTheCopy()
        ' bCopy keeps a copy of the background, which DrawRedrawBackground needs later in this
        ' test.
        Dim gw = NewGame(40, 30, bCopy:=True)
        Dim bmp As New Bitmap(80, 60)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            ' The left half of the image (x 0 to 39) is blue and the right half (x 40 to 79) is
            ' yellow.
            g.FillRectangle(Brushes.Yellow, 40, 0, 40, 60)
        End Using
        Dim sFile As String = TempFile(".png")
        bmp.Save(sFile, Imaging.ImageFormat.Png)

        gw.DrawBackgroundImage(sFile, 0, 0, False)
        Dim w, h As Integer
        gw.DrawGetDimensions(w, h)
        ' DrawGetDimensions reports the image's size, 80 by 60, not the window's 40 by 30.
        Assert.Equal({80, 60}, {w, h})
        Assert.Equal(Color.Blue.ToArgb, BackBuffer(gw).GetPixel(39, 29).ToArgb)

        Dim bMaxX, bMaxY As Boolean
        ' The largest x offset is 80 - 40 = 40, so 100 is clamped to 40 and bMaxX is set. The y
        ' offset 10 is within 60 - 30 = 30, so it stays and bMaxY is cleared.
        gw.DrawBackgroundScrollSetOffsets(100, 10, bMaxX, bMaxY)
        Dim x, y As Integer
        gw.DrawBackgroundScrollGetOffsets(x, y)
        Assert.Equal({40, 10}, {x, y})
        Assert.True(bMaxX)
        Assert.False(bMaxY)
        ' At x offset 40 the buffer's first column shows image column 40, the first yellow one.
        Assert.Equal(Color.Yellow.ToArgb, BackBuffer(gw).GetPixel(0, 0).ToArgb)
        ' Called without the two flags, the offsets are expected back unchanged as 100,50.
        gw.DrawBackgroundScrollSetOffsets(100, 50)
        gw.DrawBackgroundScrollGetOffsets(x, y)
        Assert.Equal({100, 50}, {x, y})

        gw.DrawBackgroundScrollSetOffsets(0, 0)
        gw.DrawBackgroundZoomFitWindow()
        ' Fitting 80 by 60 into 40 by 30 halves both sides, so the zoom reads 50.
        Assert.Equal(50.0, gw.DrawBackgroundGetZoom())
        ' At 50 percent, buffer pixel 25,5 shows image pixel 50,10, which is in the yellow half.
        Assert.Equal(Color.Yellow.ToArgb, BackBuffer(gw).GetPixel(25, 5).ToArgb)
        gw.DrawBackgroundZoom(100)

        gw.DrawSetDrawColor(Color.Red)
        ' The fifth argument fills the rectangle and the sixth draws it onto the background, which
        ' is where the red is then read.
        gw.DrawRect(0, 0, 10, 10, True, True)
        Assert.Equal(Color.Red.ToArgb, Background(gw).GetPixel(5, 5).ToArgb)
        ' Redrawing 0,0 to 10,10 from the copy, at offset 0,0 and zoom 100, puts the blue image
        ' pixels back and returns True.
        Assert.True(gw.DrawRedrawBackground(0, 0, 10, 10))
        Assert.Equal(Color.Blue.ToArgb, Background(gw).GetPixel(5, 5).ToArgb)

        Dim bmpSmall As New Bitmap(2, 2)
        Using g As Graphics = Graphics.FromImage(bmpSmall)
            g.Clear(Color.Lime)
        End Using
        ' With the last flag set, the 2 by 2 image is expected to reach the centre 20,15 of the 40
        ' by 30 window.
        gw.DrawBackgroundImage(bmpSmall, 0, 0, True)
        Assert.Equal(Color.Lime.ToArgb, BackBuffer(gw).GetPixel(20, 15).ToArgb)
        Assert.Equal(Color.Lime.ToArgb, Background(gw).GetPixel(20, 15).ToArgb)
    End Sub

    <Fact>
    Public Sub RedrawNeedsTheCopy()
        Dim gw = NewGame(20, 20)
        ' This window was made without bCopy, so the redraw has nothing to restore from and
        ' returns False.
        Assert.False(gw.DrawRedrawBackground(0, 0, 10, 10))
    End Sub

    <Fact>
    Public Sub CollisionsEdgesAndClicksRaiseTheirEvents()
        Dim gw = NewGame(64, 48, bCollision:=True)
        Dim sprA As New Sprite(Strip(8, 1, Color.Red), 0, 0, 1, 8, 8, 1)
        Dim sprB As New Sprite(Strip(8, 1, Color.Lime), 0, 0, 1, 8, 8, 1)
        Dim sprC As New Sprite(Strip(8, 1, Color.Blue), 0, 0, 1, 8, 8, 1)
        Dim sprD As New Sprite(Strip(8, 1, Color.Blue), 0, 0, 1, 8, 8, 1)
        Dim sprE As New Sprite(Strip(8, 1, Color.Blue), 0, 0, 1, 8, 8, 1)
        ' A (x 10 to 17) and B (x 14 to 21) overlap in x 14 to 17 over all 8 rows. C, D and E each
        ' stick out past an edge of the 64 by 48 window; E also passes the bottom, since 44 + 8 =
        ' 52.
        sprA.X = 10 : sprA.Y = 10 : sprB.X = 14 : sprB.Y = 10 : sprC.X = 60 : sprC.Y = 20
        sprD.X = -2 : sprD.Y = 20 : sprE.X = -2 : sprE.Y = 44
        gw.SpriteAdd(sprA) : gw.SpriteAdd(sprB) : gw.SpriteAdd(sprC) : gw.SpriteAdd(sprD) : gw.SpriteAdd(sprE)
        Dim hits As New List(Of String)
        AddHandler gw.SpriteCollision, Sub(s1, s2, x, y) hits.Add("hit " & x & "," & y)
        AddHandler gw.SpriteCollisionEdge, Sub(s, iEdge) hits.Add("edge " & s.X & " " & iEdge)
        AddHandler gw.SpriteCollisionMouse, Sub(s, x, y) hits.Add("click " & s.X & " " & x & "," & y)

        ' This flip is where the test expects the collision and edge events to be raised, in
        ' sprite order.
        gw.DrawFlipBackBuffer(True)
        ' OnMouseDown is protected, so it is reached by reflection to raise the same event a real
        ' press would.
        Dim onMouseDown = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' 15,12 is inside both A and B, so it gives one click event for each, in the order they
        ' were added.
        onMouseDown.Invoke(gw, {New MouseEventArgs(MouseButtons.Left, 1, 15, 12, 0)})
        onMouseDown.Invoke(gw, {New MouseEventArgs(MouseButtons.Left, 1, 10, 12, 0)})

        ' 16,14 is the centre of the overlap: 14 + 4 / 2 = 16 and 10 + 8 / 2 = 14. It is reported
        ' once for each sprite of the pair. Each edge sprite is expected to give exactly one edge
        ' event, with codes 1, 5 and 4.
        Assert.Equal({"hit 16,14", "hit 16,14", "edge 60 1", "edge -2 5", "edge -2 4", "click 10 15,12", "click 14 15,12"}, hits.ToArray)
    End Sub

    <Fact>
    Public Sub VectorDrawingGoesToTheBackgroundOrOnlyTheBuffer()
        Dim gw = NewGame(80, 40)
        gw.DrawSetDrawColor(255, 0, 0)
        ' The last argument picks the background (True) or only the buffer (False). The second
        ' line is 4 wide, so it reaches rows 19 and 21 but not 24.
        gw.DrawLine(0, 5, 39, 5, 1, True)
        gw.DrawLine(0, 20, 39, 20, 4, False)
        gw.DrawSetDrawColor(Color.Blue)
        gw.DrawEllipse(20, 26, 10, 10, True, True)
        ' Unfilled and drawn only to the buffer: the left edge at 2,30 is blue but the inside at
        ' 7,30 is not.
        gw.DrawRect(2, 26, 10, 10, False, False)
        gw.DrawSetTextColor(0, 255, 0)
        gw.DrawSetFontName("DejaVu Sans")
        gw.DrawSetFontSize(20)
        gw.DrawSetFontStyle(True, False, False, True)
        gw.DrawText("W", 45, 0, False)

        Dim bb As Bitmap = BackBuffer(gw), bg As Bitmap = Background(gw)
        Assert.Equal(Color.Red.ToArgb, bg.GetPixel(20, 5).ToArgb)
        Assert.Equal(Color.Red.ToArgb, bb.GetPixel(20, 21).ToArgb)
        Assert.NotEqual(Color.Red.ToArgb, bg.GetPixel(20, 21).ToArgb)
        Assert.Equal(Color.Red.ToArgb, bb.GetPixel(20, 19).ToArgb)
        Assert.NotEqual(Color.Red.ToArgb, bb.GetPixel(20, 24).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, bg.GetPixel(25, 31).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, bb.GetPixel(2, 30).ToArgb)
        Assert.NotEqual(Color.Blue.ToArgb, bb.GetPixel(7, 30).ToArgb)
        Dim iGreen As Integer
        ' Glyph shapes differ between fonts, so the test counts green pixels in the right half
        ' instead of testing a fixed spot.
        For x As Integer = 40 To 79
            For y As Integer = 0 To 39
                If bb.GetPixel(x, y).ToArgb = Color.Lime.ToArgb Then iGreen += 1
            Next
        Next
        Assert.True(iGreen > 20)
        Assert.NotEqual(Color.Lime.ToArgb, bg.GetPixel(50, 10).ToArgb)
    End Sub

    <Fact>
    Public Sub AzimuthAndDistanceTurnClockwiseWithYDown()
        Dim gw As New GameWindow
        Dim dist As Double
        ' AZ returns radians from the +x axis, turning toward +y (down on screen), in the range 0
        ' to 2π; the distance comes back through the ByRef argument. For 3,4 that gives atan(4/3)
        ' and 5.
        Assert.Equal(0.0, gw.AZ(0, 0, 10, 0, dist), 6)
        Assert.Equal(Math.Atan(4 / 3), gw.AZ(0, 0, 3, 4, dist), 6)
        Assert.Equal(5.0, dist)
        Assert.Equal(Math.PI / 2, gw.AZ(0, 0, 0, 10, dist), 6)
        Assert.Equal(Math.PI, gw.AZ(0, 0, -10, 0, dist), 6)
        ' A point straight up, at 0,-10, gives 1.5π rather than -π/2.
        Assert.Equal(1.5 * Math.PI, gw.AZ(0, 0, 0, -10, dist), 6)
        Assert.Equal(10.0, dist)
    End Sub
End Class
