''' <summary>
''' The host's part of the sprite library: a form with a GameWindow, a background, a few moving
''' and animated sprites, the collision and click events printed to the console, some vector
''' drawing and a sound.
''' </summary>
Module Example
    ''' <summary>
    ''' Builds a 320 by 240 form that holds a GameWindow, then loads a background and three animated
    ''' sprites with different start points and headings. It draws a few shapes and a line of text,
    ''' starts a 50 ms timer and runs the message loop. The WithEvents handlers turn sprites away
    ''' when they collide with each other or with an edge, and log mouse clicks to the console.
    ''' </summary>
    Private WithEvents Game As GameWindow

    Sub Main()
        Dim frm As New Form With {.Text = "DaltaDex.ASprite example", .ClientSize = New Size(320, 240)}
        Game = New GameWindow With {.Dock = DockStyle.Fill}
        frm.Controls.Add(Game)
        frm.Show()

        Game.DrawInit(frm, 320, 240, True, False)
        Game.DrawBackgroundImage(Utility.AppPath & "/Back.png", 0, 0, False)
        Game.DrawSetTransparentColor(255, 0, 255)
        For i As Integer = 0 To 2
            Dim spr As New Sprite(Utility.AppPath & "/Strip.png", 0, 0, 4, 16, 16, 4)
            ' Start points come out as (40,60), (130,100) and (220,140).
            spr.X = 40 + 90 * i : spr.Y = 60 + 40 * i
            spr.FrameSpeed = 1
            spr.Velocity = 3
            ' Headings come out as 30, 150 and 270.
            spr.Direction = 120 * i + 30
            Game.SpriteAdd(spr)
        Next

        Game.DrawSetDrawColor(Color.Blue)
        Game.DrawLine(10, 10, 150, 30, 3, True)
        Game.DrawRect(200, 10, 100, 40, True, False)
        Game.DrawEllipse(200, 180, 60, 40, True, True)
        Game.DrawSetTextColor(Color.DarkGreen)
        Game.DrawSetFontSize(12)
        Game.DrawText("Click a sprite", 10, 200, True)

        Console.WriteLine("Sound played: " & CStr(Sound.Play(Utility.AppPath & "/Sound.wav")))
        Game.TimerStartTimer(50)
        Application.Run(frm)
    End Sub

    Private Sub Game_SpriteCollision(spr1 As Sprite, spr2 As Sprite, x As Integer, y As Integer) Handles Game.SpriteCollision
        Console.WriteLine("Sprites collide at " & x & "," & y)
        ' Mod 360 keeps the heading below 360, so 270 becomes 90.
        spr1.Direction = (spr1.Direction + 180) Mod 360
    End Sub

    Private Sub Game_SpriteCollisionEdge(spr As Sprite, iEdge As Integer) Handles Game.SpriteCollisionEdge
        Console.WriteLine("Sprite at " & spr.X & "," & spr.Y & " hits edge " & iEdge)
        ' Example: 300 + 135 = 435, and Mod 360 gives 75.
        spr.Direction = (spr.Direction + 135) Mod 360
    End Sub

    Private Sub Game_SpriteCollisionMouse(spr As Sprite, x As Integer, y As Integer) Handles Game.SpriteCollisionMouse
        Console.WriteLine("Sprite clicked at " & x & "," & y)
    End Sub
End Module
