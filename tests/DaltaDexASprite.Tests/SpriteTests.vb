''' <summary>
''' Checks how Sprite cuts frames from a strip, steps and animates them, and moves by Direction and
''' Velocity until its lifetime runs out. It also checks how a GameWindow applies its transparent
''' colour to the sprites it holds, reports whether they are on screen and removes deleted ones.
''' FrameColor draws a sprite onto white and reads one pixel of it.
''' </summary>
Public Class SpriteTests
    Private Function FrameColor(spr As Sprite) As Integer
        ' The bitmap is just large enough to hold the sprite at its position. The pixel one in
        ' from the sprite's top-left corner shows its current frame, or white where that frame is
        ' transparent.
        Dim bmp As New Bitmap(spr.X + spr.Width, spr.Y + spr.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            spr.Display(g)
        End Using
        Return bmp.GetPixel(spr.X + 1, spr.Y + 1).ToArgb
    End Function

    <Fact>
    Public Sub FramesAreCutFromTheStripRowByRowAndAnimate()
        Dim sFile As String = TempFile(".png")
        ' Three 8 by 8 frames, 2 to a row: red and lime on the first row, blue alone on the
        ' second.
        Strip(8, 2, Color.Red, Color.Lime, Color.Blue).Save(sFile, Imaging.ImageFormat.Png)
        Dim spr As New Sprite(sFile, 0, 0, 3, 8, 8, 2)

        Assert.Equal(Color.Red.ToArgb, FrameColor(spr))
        spr.NextFrame()
        Assert.Equal(Color.Lime.ToArgb, FrameColor(spr))
        spr.NextFrame()
        Assert.Equal(Color.Blue.ToArgb, FrameColor(spr))
        spr.NextFrame()
        ' NextFrame wraps from the last frame to 0, and PrevFrame wraps from 0 back to 2.
        Assert.Equal(0, CInt(spr.CurrentFrame))
        spr.PrevFrame()
        Assert.Equal(2, CInt(spr.CurrentFrame))

        spr.FrameSpeed = 2
        spr.Animate()
        ' Animate moves by FrameSpeed with wrap-around: 2 + 2 = 4, which wraps to 1. Going
        ' backward at speed 1 then gives 0.
        Assert.Equal(1, CInt(spr.CurrentFrame))
        spr.FrameDirection = Sprite.enumFrameDirection.DirectionBackward
        spr.FrameSpeed = 1
        spr.Animate()
        Assert.Equal(0, CInt(spr.CurrentFrame))

        ' A second Load replaces the frames, and each row starts at the given x offset.
        spr.Load(Strip(8, 3, Color.White, Color.Red, Color.Lime, Color.White, Color.Blue, Color.Yellow), 8, 0, 4, 8, 8, 2)
        Dim iShown As New List(Of Integer)
        For i As Integer = 1 To 5
            iShown.Add(FrameColor(spr))
            spr.NextFrame()
        Next
        ' The 24 by 16 strip is read from x 8 on each row: red and lime, then blue and yellow. The
        ' fifth frame wraps to red.
        Assert.Equal({Color.Red.ToArgb, Color.Lime.ToArgb, Color.Blue.ToArgb, Color.Yellow.ToArgb, Color.Red.ToArgb}, iShown)
    End Sub

    <Fact>
    Public Sub SpriteMovesByDirectionAndVelocityUntilItsLifetimeEnds()
        Dim spr As New Sprite(Strip(8, 1, Color.Red), 0, 0, 1, 8, 8, 1)
        spr.X = 20 : spr.Y = 20
        spr.Velocity = 5
        spr.Direction = 90
        spr.LifeTimeCounter = 2
        spr.Animate()
        ' Direction 90 is +y (down), so velocity 5 moves the sprite from 20,20 to 20,25; 180 then
        ' moves it to 15,25.
        Assert.Equal({20, 25}, {spr.X, spr.Y})
        Assert.True(spr.IsActive)
        spr.Direction = 180
        spr.Animate()
        Assert.Equal({15, 25}, {spr.X, spr.Y})
        ' LifeTimeCounter drops by one on each Animate; at 0 the sprite is no longer active.
        Assert.False(spr.IsActive)
        Assert.Equal(0, spr.LifeTimeCounter)
    End Sub

    <Fact>
    Public Sub LoadRefusesAnEmptyFrame()
        ' A frame width of 0 throws a plain Exception with this exact message.
        Dim ex = Assert.Throws(Of Exception)(Function() New Sprite(Strip(8, 1, Color.Red), 0, 0, 1, 0, 8, 1))
        Assert.Equal("Sprite.Load: Invalid frame size.", ex.Message)
    End Sub

    <Fact>
    Public Sub TheWindowKeepsItsSpritesTransparentColourAndOnScreenState()
        Dim gw = NewGame(40, 40)
        ' The colour is set before the sprites are added. sprA's red frame then draws nothing, and
        ' FrameColor reads white.
        gw.DrawSetTransparentColor(255, 0, 0)
        Dim sprA As New Sprite(Strip(8, 1, Color.Red), 0, 0, 1, 8, 8, 1)
        Dim sprB As New Sprite(Strip(8, 1, Color.Lime), 0, 0, 1, 8, 8, 1)
        gw.SpriteAdd(sprA)
        gw.SpriteAdd(sprB)
        Assert.Equal(Color.White.ToArgb, FrameColor(sprA))

        sprA.X = -4 : sprA.Y = 5
        sprB.X = 100 : sprB.Y = 100
        ' The index is the order of addition. sprA, partly off the left edge at -4, still counts
        ' as on screen; sprB at 100,100 is outside the 40 by 40 window.
        Assert.True(gw.SpriteOnScreen(0))
        Assert.False(gw.SpriteOnScreen(1))

        sprB.MarkedForDelete = True
        Assert.False(sprB.IsActive)
        ' Marking only deactivates the sprite; DeleteMarkedSprites removes it, leaving sprA at
        ' index 0.
        gw.DeleteMarkedSprites()
        Assert.Equal(1, gw.Sprites.Count)
        Assert.Same(sprA, gw.Sprites(0))
    End Sub
End Class
