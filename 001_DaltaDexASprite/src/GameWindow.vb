Option Strict On

Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class GameWindow

#Region " Constructors "

  Public Sub New(ByVal Container As IContainer)
    '
    ' Required for Windows.Forms Class Composition Designer support
    '
    Me.New()
    ' Adding to the container ties this control's lifetime to the designer's component container.
    Container.Add(Me)
  End Sub

  Public Sub New()
    InitializeComponent()

    ' The timer is created stopped. TimerStartTimer starts it.
    m_tmTimer = New Timer()
    AddHandler m_tmTimer.Tick, AddressOf OnTimer

    '
    ' All other initialization is handled by DrawInit() below.
    ' This allows you to change the size of double buffers depending
    '   on user requirements (smaller is faster, but sometimes too small...)
    '
  End Sub

#End Region

  Private m_tmTimer As Timer
  Private m_iLastFrameTime As Integer
  Private m_lTimeLastFlipBackBuffer As Long

#Region " Timer functions "

  Public Sub TimerStartTimer(ByVal lMilliseconds As Integer)
    ' A Windows Forms Timer ticks on the UI thread, so drawing and TimerFired run there too. An
    ' interval below 1 makes the Interval setter throw ArgumentOutOfRangeException.
    m_tmTimer.Interval = lMilliseconds
    m_tmTimer.Enabled = True
  End Sub

  Public Sub TimerStopTimer()
    m_tmTimer.Enabled = False
  End Sub

  Protected Sub OnTimer(ByVal source As Object, ByVal e As System.EventArgs)
    ' The frame is flipped before TimerFired is raised, so changes made in the handler appear on
    ' the next tick. This also overwrites the collision flag set by DrawInit.
    DrawFlipBackBuffer(m_bCollisionCheck)

    RaiseEvent TimerFired()
  End Sub

  Public Event TimerFired As TimerFiredHandler

#End Region

#Region " Double Buffers and Sprite drawing calls "

  ''' <summary>
  ''' DrawInit must run before any drawing or flipping, since the buffers, front Graphics and
  ''' background bitmap are created only here.
  ''' </summary>
  Public Sub DrawInit(ByVal frmHost As Form, _
      ByVal iCustomWidth As Integer, _
      ByVal iCustomHeight As Integer, _
      ByVal bCollisionCheck As Boolean, _
      ByVal bCopy As Boolean)
    '
    ' Initializes the double buffer drawing area to the specified presets
    '
    m_lTimeLastFlipBackBuffer = System.Environment.TickCount

    m_iBoundsWidth = iCustomWidth
    m_iBoundsHeight = iCustomHeight
    m_bmDoubleBuffer = New Bitmap(m_iBoundsWidth, m_iBoundsHeight)
    m_gDoubleBuffer = Graphics.FromImage(m_bmDoubleBuffer)
    ' The double buffer starts filled with the black background brush.
    m_gDoubleBuffer.FillRectangle(m_brsBackground, 0, 0, m_iBoundsWidth, m_iBoundsHeight)

    'the front buffer
    m_gFrontBuffer = CreateGraphics()

    If iCustomWidth > m_iBoundsWidth Then
        m_iScrollWidth = iCustomWidth
    Else
        m_iScrollWidth = m_iBoundsWidth
    End If

    If iCustomHeight > m_iBoundsHeight Then
        m_iScrollHeight = iCustomHeight
    Else
        m_iScrollHeight = m_iBoundsHeight
    End If

    m_bmBackground = New Bitmap(m_iScrollWidth, m_iScrollHeight)

    m_bCollisionCheck = bCollisionCheck

    If bCopy = True Then
        ' The copy made here is of the blank background. DrawBackgroundImage replaces it with the
        ' loaded image.
        m_bmBGCopy = New Bitmap(m_bmBackground)
        m_HasCopy = True
    Else
        m_HasCopy = False
    End If
  End Sub

  Public Sub DrawFlipBackBuffer(ByVal bCollisionCheck As Boolean)
    '
    ' Draws all active sprites and the current buffer on the front surface
    '
    Dim spr As Sprite
    Dim e As IEnumerator

    Dim l As Long
    l = System.Environment.TickCount
    ' This is the elapsed milliseconds between the last two flips, not frames per second. Ticks of
    ' 1000 then 1040 give 40, which is about 25 frames a second.
    m_iLastFrameTime = CInt(l - m_lTimeLastFlipBackBuffer)
    m_lTimeLastFlipBackBuffer = l

    m_bCollisionCheck = bCollisionCheck

    'display a sprite on the double buffer
    e = m_sprSprites.GetEnumerator()
    ' Sprite and edge collision events are raised inside this enumeration. Handlers must not add
    ' to or remove from Sprites, because changing an ArrayList invalidates its enumerator and the
    ' next MoveNext throws InvalidOperationException. Set MarkedForDelete instead and call
    ' DeleteMarkedSprites outside the flip.
    While e.MoveNext()
        spr = DirectCast(e.Current, Sprite)
        If spr.IsActive Then
            spr.Display(m_gDoubleBuffer)
            ' Collisions are tested after Display but before Animate, so they use the position
            ' that was just drawn.
            If m_bCollisionCheck Then
                CheckBoundaryCollisions(spr)
                CheckSpriteCollisions(spr)
            End If
            spr.Animate()
        End If
    End While

    'flip the back buffer to the front buffer
    m_gFrontBuffer.DrawImage(m_bmDoubleBuffer, 0, 0)

    'clear up the back buffer by looping through each sprite
    e.Reset()
    ' Erasing runs only after the flip, so the screen shows this frame's sprites while the back
    ' buffer is restored for the next one. This loop covers every sprite, active or not, and
    ' receives the current scroll offsets and zoom.
    While (e.MoveNext())
      spr = DirectCast(e.Current, Sprite)
      spr.EraseSprite(m_gDoubleBuffer, m_bmBackground, m_ScrollX, m_ScrollY, m_Zoom)
    End While
  End Sub

  Public Sub DrawBackgroundImage(ByVal sFilename As String, ByVal lX As Integer, ByVal lY As Integer, ByVal bStretch As Boolean)
    Dim bmp As Bitmap = Nothing

    bmp = New Bitmap(sFilename)
    DrawBackgroundImage(bmp, lX, lY, bStretch)

    ' Zoom and scroll are reset only when loading from a file. The Bitmap overload keeps the
    ' previous values.
    m_Zoom = 1
    m_ScrollX = 0
    m_ScrollY = 0
  End Sub

  Public Sub DrawBackgroundImage(ByVal bmp As Bitmap, ByVal lX As Integer, ByVal lY As Integer, ByVal bStretch As Boolean)
    '
    ' Draws the back background directly to the back buffer.
    ' This will not be affected in paints, nor have erase directly applied to it.
    ' The back buffer also should draw the background.
    '
    Dim graphDraw As Graphics
    Dim graphCopy As Graphics
    Dim iWidth As Integer = If(bStretch, m_iBoundsWidth, bmp.Width)
    Dim iHeight As Integer = If(bStretch, m_iBoundsHeight, bmp.Height)

    m_bmBackground.Dispose()
    m_bmBackground = New Bitmap(iWidth, iHeight)

    If m_HasCopy Then
      m_bmBGCopy.Dispose()
      m_bmBGCopy = New Bitmap(iWidth, iHeight)
    End If

    graphDraw = Graphics.FromImage(m_bmBackground)
    If bStretch = True Then
      graphDraw.DrawImage(bmp, New Rectangle(0, 0, m_iBoundsWidth, m_iBoundsHeight), _
          0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imaTransparency)
    Else
      graphDraw.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height), _
          0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imaTransparency)
    End If
    graphDraw.Dispose()

    If m_HasCopy Then
      graphCopy = Graphics.FromImage(m_bmBGCopy)
      If bStretch = True Then
        graphCopy.DrawImage(bmp, New Rectangle(0, 0, m_iBoundsWidth, m_iBoundsHeight), _
            0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imaTransparency)
      Else
        graphCopy.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height), _
            0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imaTransparency)
      End If
      graphCopy.Dispose()
    End If

    m_BackWidth = iWidth
    m_BackHeight = iHeight

    'Copy the thing to the background:
    If bStretch = True Then
      m_gDoubleBuffer.DrawImage(bmp, New Rectangle(0, 0, m_iBoundsWidth, m_iBoundsHeight), _
          0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imaTransparency)
    Else
      m_gDoubleBuffer.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height), _
          0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, imaTransparency)
    End If
    ' The caller's bitmap is disposed here, so it cannot be used after this call. The file
    ' overload relies on this to release the loaded image.
    bmp.Dispose()
  End Sub

#End Region

  Private m_sprSprites As New ArrayList()
    Private imaTransparency As New ImageAttributes()

    Private m_iBoundsWidth, m_iBoundsHeight As Integer

    'for scrolling
    Private m_iScrollWidth, m_iScrollHeight As Integer

    Private m_bmDoubleBuffer, m_bmBackground As Bitmap
    Private m_gFrontBuffer, m_gDoubleBuffer As Graphics
    Private m_brsBackground As Brush = New SolidBrush(Color.Black)
    Private m_btTransRed, m_btTransGreen, m_btTransBlue As Byte

#Region " Transparency Sprite Methods "

    Public Sub DrawSetTransparentColor(ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte)

        '
        ' Sets the transparent color for every sprite in the list
        ' and any future sprites.
        '

        Dim tColor As Color = Color.FromArgb(red, green, blue)
        ' The key is a single exact color, because the low and high values are the same. Only
        ' imaTransparency and the stored bytes change here. Sprites already added keep the color
        ' SpriteAdd gave them.
        imaTransparency.SetColorKey(tColor, tColor)

        m_btTransRed = red : m_btTransGreen = green : m_btTransBlue = blue
    End Sub

    Public Function TimerGetFrameRate() As Integer
        TimerGetFrameRate = m_iLastFrameTime
    End Function

#End Region

#Region " Sprite Management Methods "

    Public Sub SpriteAdd(ByVal sprSprite As Sprite)
        '
        ' Adds the specified sprite to the sprite list.
        ' Sets the new sprite's transparent color to that of the already
        '   set sprites, since .NET is not strict on the objects.
        ' NOTE: Call Me.DrawSetTransparentColor before adding sprites, or else
        '   Black (0, 0, 0) will be set as the default transparent color.
        '
        sprSprite.DrawSetTransparentColor(m_btTransRed, m_btTransGreen, m_btTransBlue)
        m_sprSprites.Add(sprSprite)
    End Sub

    ''' <summary>
    ''' This is the live list, not a copy, and changes take effect on the next flip.
    ''' </summary>
    Public ReadOnly Property Sprites() As ArrayList
        '
        ' Gets a reference to the ArrayList of Sprite objects.
        '
        Get
            Return m_sprSprites
        End Get
    End Property

    Public Sub DeleteMarkedSprites()
        '
        ' Deletes the sprites that are marked for deletion.
        '
        Dim spr As Sprite

        ' Walking backwards keeps the indices still to be visited valid as items are removed.
        For i As Integer = m_sprSprites.Count - 1 To 0 Step -1
            spr = DirectCast(m_sprSprites(i), Sprite)
            If spr.MarkedForDelete Then
                m_sprSprites.Remove(spr)
                spr = Nothing
            End If
        Next
    End Sub

#End Region

#Region " Collision Methods "

    Public Event SpriteCollision As SpriteCollisionEventHandler
    Public Event SpriteCollisionMouse As SpriteCollisionMouseEventHandler
    Public Event SpriteCollisionEdge As SpriteCollisionEdgeEventHandler

    Private Sub CheckSpriteCollisions(ByVal sprSpriteCheck As Sprite)
        '
        ' Checks if the specified sprite is colliding with any others in the
        ' list.  If it is, two objects of the list are passed through the 
        ' SpriteCollision events.
        '
        Dim e As IEnumerator = m_sprSprites.GetEnumerator
        Dim sprTest As Sprite
        Dim rec1, rec2, recHit As Rectangle

        recHit = New Rectangle(sprSpriteCheck.X, sprSpriteCheck.Y, _
          sprSpriteCheck.Width, sprSpriteCheck.Height)

        ' Every active sprite runs this check against all the others, so a touching pair raises
        ' SpriteCollision twice per frame, once from each side.
        While e.MoveNext
            sprTest = DirectCast(e.Current, Sprite)
            If (Not (sprTest Is sprSpriteCheck) AndAlso sprTest.IsActive) Then
                rec2 = New Rectangle(sprTest.X, sprTest.Y, sprTest.Width, sprTest.Height)
                rec1 = Rectangle.Intersect(rec2, recHit)
                If (Not (rec1.IsEmpty)) Then
                    ' The reported point is the centre of the overlap, and the division is
                    ' floating point. An overlap at X=10 with Width=5 gives 12.5, which CInt
                    ' rounds to even, so the point is 12.
                    RaiseEvent SpriteCollision(sprSpriteCheck, sprTest, _
                      CInt((rec1.X + rec1.Width / 2)), CInt(rec1.Y + rec1.Height / 2))
                End If
            End If
        End While
    End Sub

    Public Function SpriteOnScreen(ByVal iSpriteNum As Integer) As Boolean
        '
        ' Checks if the sprite is intersecting with the screen window.
        '
        Dim sprTmp As Sprite
        Dim rect1, rect2, rect3 As Rectangle

        ' An index outside the list makes ArrayList throw ArgumentOutOfRangeException.
        sprTmp = DirectCast(m_sprSprites.Item(iSpriteNum), Sprite)

        'Add possible hitspot
        rect2 = New Rectangle(0, 0, m_iBoundsWidth, m_iBoundsHeight)
        rect3 = New Rectangle(sprTmp.X, sprTmp.Y, sprTmp.Width, sprTmp.Height)
        rect1 = Rectangle.Intersect(rect2, rect3)
        SpriteOnScreen = Not rect1.IsEmpty
    End Function

    Private Sub CheckBoundaryCollisions(ByVal sprCheck As Sprite)
        '
        ' Checks the specified sprite for collisions with the world borders.
        '
        If sprCheck.X + sprCheck.Width >= m_iBoundsWidth And sprCheck.Y + sprCheck.Height >= m_iBoundsHeight Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 2)
        ElseIf sprCheck.X <= 0 And sprCheck.Y + sprCheck.Height >= m_iBoundsHeight Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 4)
        ElseIf sprCheck.X <= 0 And sprCheck.Y < 0 Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 6)
        ElseIf sprCheck.X + sprCheck.Width >= m_iBoundsWidth And sprCheck.Y < 0 Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 8)
        ElseIf sprCheck.X + sprCheck.Width >= m_iBoundsWidth Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 1)
        ElseIf sprCheck.Y + sprCheck.Height >= m_iBoundsHeight Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 3)
        ElseIf sprCheck.X <= 0 Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 5)
        ElseIf sprCheck.Y <= 0 Then
            RaiseEvent SpriteCollisionEdge(sprCheck, 7)
        End If
    End Sub

    Private Sub GameWindow_MouseDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        '
        ' Loops through all sprites to see if any have been clicked.
        ' Every active sprite under the cursor raises the event.
        '
        Dim sprTmp As Sprite
        Dim eSprite As IEnumerator = m_sprSprites.GetEnumerator

        While eSprite.MoveNext
            sprTmp = DirectCast(eSprite.Current, Sprite)
            ' Sprites are tested in list order, and every active sprite that Sprite.IntersectsPoint reports
            ' under the cursor raises an event, so overlapping sprites each get one.
            If (sprTmp.IsActive AndAlso sprTmp.IntersectsPoint(e.X, e.Y)) Then
                RaiseEvent SpriteCollisionMouse(sprTmp, e.X, e.Y)
            End If
        End While
    End Sub

#End Region

#Region " Draw Vector Graphics Methods "

    Private m_PenColor As New Color
    Private m_TextColor As New Color
    Private m_FontName As String = "Tahoma"
    Private m_FontSize As Single = 8
    Private m_FontStyle As New FontStyle
    Private m_BackWidth As Integer
    Private m_BackHeight As Integer

    Private m_bCollisionCheck As Boolean = True
    Private m_ScrollX As Integer = 0
    Private m_ScrollY As Integer = 0
    Private m_Zoom As Double = 1.0#

    Public Sub DrawSetDrawColor(ByVal Red As Byte, ByVal Green As Byte, ByVal Blue As Byte)
        '
        ' Sets the color for vector drawing.
        ' NOTE: Call this function before attempting to do any filled drawing.
        '
        m_PenColor = Color.FromArgb(Red, Green, Blue)
    End Sub

    Public Sub DrawSetDrawColor(ByVal clrDraw As Color)
        '
        ' Sets the color for vector drawing.
        ' NOTE: Call this function before attempting to do any filled drawing.
        '
        m_PenColor = clrDraw
    End Sub

    Public Sub DrawSetTextColor(ByVal Red As Byte, ByVal Green As Byte, ByVal Blue As Byte)
        '
        ' Sets the color for vector text drawing.
        ' NOTE: Call this function before attempting to do any filled drawing.
        '
        m_TextColor = Color.FromArgb(Red, Green, Blue)
    End Sub

    Public Sub DrawSetTextColor(ByVal clrDraw As Color)
        '
        ' Sets the color for vector text drawing.
        ' NOTE: Call this function before attempting to do any filled drawing.
        '
        m_TextColor = clrDraw
    End Sub

    Public Sub DrawLine(ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer, _
        ByVal iWidth As Integer, ByVal bDrawBackground As Boolean)
        '
        ' Draws a line on the current graphic context.
        ' This is a major hack because .NET didn't want to let you set dashstyles
        ' with a line width > 1.  So I just did my own calculations and drew the objects
        ' as irregularly filled polygons.
        '

        Dim flLineLength As Double
        Dim flHeading1 As Double
        Dim flHeading2 As Double
        ' m_PenColor starts as an empty Color (all zero, alpha 0), so anything drawn before
        ' DrawSetDrawColor is invisible.
        Dim pPenColor As New Pen(m_PenColor)
        Dim brshPenColor As New SolidBrush(m_PenColor)
        Dim grLine As Graphics
        Dim pLines(5) As Point
        Dim flWidthDiv2 As Double
        Dim flPtX As Double
        Dim flPtY As Double

        If bDrawBackground Then
            ' With bDrawBackground the shape goes into m_bmBackground, the bitmap passed to
            ' EraseSprite each frame. The whole background is then copied to the double buffer at
            ' 0,0, ignoring scroll and zoom.
            grLine = Graphics.FromImage(m_bmBackground)

            If iWidth = 1 Then
                grLine.DrawLine(pPenColor, X1, Y1, X2, Y2)
            ElseIf iWidth > 1 Then
                ' The thick line is filled as a rectangle. For (0,0)-(10,0) with width 4 the
                ' corners are (0,2), (10,2), (10,-2), (0,-2): half the width out, along the
                ' length, across the full width, then back.
                flHeading1 = AZ(X1, Y1, X2, Y2, flLineLength)
                flWidthDiv2 = iWidth / 2

                'First drag to the second
                flHeading2 = flHeading1 + (System.Math.PI / 2.0#)
                If flHeading2 > 2 * System.Math.PI Then flHeading2 -= 2 * System.Math.PI
                flPtX = X1 + Math.Cos(flHeading2) * flWidthDiv2
                flPtY = Y1 + Math.Sin(flHeading2) * flWidthDiv2
                pLines(1) = New Point(CInt(flPtX), CInt(flPtY))

                'Second drag to the second
                flPtX += Math.Cos(flHeading1) * flLineLength
                flPtY += Math.Sin(flHeading1) * flLineLength
                pLines(2) = New Point(CInt(flPtX), CInt(flPtY))

                'Third drag down the second
                flHeading2 += System.Math.PI
                If flHeading2 >= 2.0# * System.Math.PI Then flHeading2 -= 2 * System.Math.PI
                flPtX += Math.Cos(flHeading2) * iWidth
                flPtY += Math.Sin(flHeading2) * iWidth
                pLines(3) = New Point(CInt(flPtX), CInt(flPtY))

                'Fourth drag back down the first
                flHeading1 += System.Math.PI
                If flHeading1 >= 2.0# * System.Math.PI Then flHeading1 -= 2 * System.Math.PI
                flPtX += Math.Cos(flHeading1) * flLineLength
                flPtY += Math.Sin(flHeading1) * flLineLength
                pLines(4) = New Point(CInt(flPtX), CInt(flPtY))

                'Connect the point back to the start, just in case
                pLines(5) = pLines(1)
                ' Slots 0 and 5 repeat the first corner so the polygon closes on itself.
                pLines(0) = pLines(1)

                'Draw the lines.
                grLine.FillPolygon(brshPenColor, pLines)
            End If

            grLine.Dispose()

            'Draw the background
            m_gDoubleBuffer.DrawImage(m_bmBackground, 0, 0)
        Else
            If iWidth = 1 Then
                ' Here the shape is drawn only on the double buffer and is not recorded in
                ' m_bmBackground.
                m_gDoubleBuffer.DrawLine(pPenColor, X1, Y1, X2, Y2)
            ElseIf iWidth > 1 Then
                flHeading1 = AZ(X1, Y1, X2, Y2, flLineLength)
                flWidthDiv2 = iWidth / 2

                'First drag to the second
                flHeading2 = flHeading1 + (System.Math.PI / 2)
                If flHeading2 > 2 * System.Math.PI Then flHeading2 -= 2 * System.Math.PI
                flPtX = X1 + Math.Cos(flHeading2) * flWidthDiv2
                flPtY = Y1 + Math.Sin(flHeading2) * flWidthDiv2
                pLines(1) = New Point(CInt(flPtX), CInt(flPtY))

                'Second drag to the second
                flPtX += Math.Cos(flHeading1) * flLineLength
                flPtY += Math.Sin(flHeading1) * flLineLength
                pLines(2) = New Point(CInt(flPtX), CInt(flPtY))

                'Third drag down the second
                flHeading2 += System.Math.PI
                If flHeading2 >= 2 * System.Math.PI Then flHeading2 -= 2 * System.Math.PI

                flPtX += Math.Cos(flHeading2) * iWidth
                flPtY += Math.Sin(flHeading2) * iWidth
                pLines(3) = New Point(CInt(flPtX), CInt(flPtY))

                'Fourth drag back down the first
                flHeading1 += System.Math.PI
                If flHeading1 >= 2 * System.Math.PI Then flHeading1 -= 2 * System.Math.PI
                flPtX += Math.Cos(flHeading1) * flLineLength
                flPtY += Math.Sin(flHeading1) * flLineLength
                pLines(4) = New Point(CInt(flPtX), CInt(flPtY))

                'Connect the point back to the start, just in case
                pLines(5) = pLines(1)
                pLines(0) = pLines(1)

                'Draw the lines.
                m_gDoubleBuffer.FillPolygon(brshPenColor, pLines)
            End If
        End If

        pPenColor.Dispose()
        brshPenColor.Dispose()
    End Sub

    Public Sub DrawSetFontName(ByVal FontName As String)
        '
        ' Sets the font name for vector text drawing
        '
        m_FontName = FontName
    End Sub

    Public Sub DrawSetFontSize(ByVal FontSize As Single)
        '
        ' Sets the font size for vector text drawing
        '
        m_FontSize = FontSize
    End Sub

    Public Sub DrawSetFontStyle(ByVal bBold As Boolean, ByVal bItalic As Boolean, _
                    ByVal bStrikeout As Boolean, ByVal bUnderline As Boolean)
        '
        ' Sets the font style for vector text drawing
        '
        Dim fsStyle As New FontStyle

        If bBold = False And bItalic = False And bStrikeout = False And bUnderline = False Then
            fsStyle = FontStyle.Regular
            m_FontStyle = fsStyle
            Return
        End If

        ' FontStyle.Regular is zero, so OR-ing flags onto it leaves only the chosen styles.
        fsStyle = FontStyle.Regular

        If bBold Then fsStyle = fsStyle Or FontStyle.Bold
        If bItalic Then fsStyle = fsStyle Or FontStyle.Italic
        If bStrikeout Then fsStyle = fsStyle Or FontStyle.Strikeout
        If bUnderline Then fsStyle = fsStyle Or FontStyle.Underline

        m_FontStyle = fsStyle
    End Sub

    Public Sub DrawText(ByVal sText As String, ByVal X As Single, ByVal Y As Single, _
                    ByVal bDrawBackground As Boolean)
        '
        ' Draws the specified text at the specified offset with the current font.
        ' The font color, style, and stuff must be specified before this call.
        '
        Dim brsTextColor As New SolidBrush(m_TextColor)
        ' A new Font is built and disposed on every call from the current name, size and style.
        Dim fntText As New Font(m_FontName, m_FontSize, m_FontStyle)
        Dim grText As Graphics

        If bDrawBackground Then
            grText = Graphics.FromImage(m_bmBackground)
            grText.DrawString(sText, fntText, brsTextColor, X, Y)
            grText.Dispose()

            'Draw the background
            m_gDoubleBuffer.DrawImage(m_bmBackground, 0, 0)
        Else
            m_gDoubleBuffer.DrawString(sText, fntText, brsTextColor, X, Y)
        End If

        brsTextColor.Dispose()
        fntText.Dispose()
    End Sub

    Public Sub DrawRect(ByVal X As Integer, ByVal Y As Integer, ByVal iWidth As Integer, _
                    ByVal iHeight As Integer, ByVal bDrawBackground As Boolean, _
                    ByVal bFill As Boolean)

        Dim pPenColor As New Pen(m_PenColor)
        Dim brsPenColor As New SolidBrush(m_PenColor)
        Dim grText As Graphics

        If bDrawBackground Then
            grText = Graphics.FromImage(m_bmBackground)
            If (Not (bFill)) Then
                grText.DrawRectangle(pPenColor, X, Y, iWidth, iHeight)
            Else
                grText.FillRectangle(brsPenColor, X, Y, iWidth, iHeight)
            End If
            grText.Dispose()

            'Draw the background
            m_gDoubleBuffer.DrawImage(m_bmBackground, 0, 0)
        Else
            If (Not (bFill)) Then
                m_gDoubleBuffer.DrawRectangle(pPenColor, X, Y, iWidth, iHeight)
            Else
                m_gDoubleBuffer.FillRectangle(brsPenColor, X, Y, iWidth, iHeight)
            End If
        End If

        pPenColor.Dispose()
        brsPenColor.Dispose()
    End Sub

    Public Sub DrawEllipse(ByVal X As Integer, ByVal Y As Integer, ByVal iWidth As Integer, _
                ByVal iHeight As Integer, ByVal bDrawBackground As Boolean, ByVal bFill As Boolean)

        Dim pPenColor As New Pen(m_PenColor)
        Dim brsPenColor As New SolidBrush(m_PenColor)
        Dim grText As Graphics

        If bDrawBackground Then
            grText = Graphics.FromImage(m_bmBackground)
            If (Not (bFill)) Then
                grText.DrawEllipse(pPenColor, X, Y, iWidth, iHeight)
            Else
                grText.FillEllipse(brsPenColor, X, Y, iWidth, iHeight)
            End If
            grText.Dispose()

            'Draw the background
            m_gDoubleBuffer.DrawImage(m_bmBackground, 0, 0)
        Else
            If (Not (bFill)) Then
                m_gDoubleBuffer.DrawEllipse(pPenColor, X, Y, iWidth, iHeight)
            Else
                m_gDoubleBuffer.FillEllipse(brsPenColor, X, Y, iWidth, iHeight)
            End If
        End If

        pPenColor.Dispose()
        brsPenColor.Dispose()
    End Sub

#End Region

#Region " Background Image Scroll Methods "

    Public Sub DrawGetDimensions(ByRef iWidth As Integer, ByRef iHeight As Integer)
        ' These stay 0 until a background image has been loaded.
        iWidth = m_BackWidth
        iHeight = m_BackHeight
    End Sub

    Public Sub DrawBackgroundScrollSetOffsets(ByVal iOffsetX As Integer, ByVal iOffsetY As Integer, _
            ByRef bMaxX As Boolean, ByRef bMaxY As Boolean)
        '
        ' Sets the pointer into the image for background scrolling.
        ' This automatically stops at the edges of the image, so the max off
        '   set is width - visible graphics window size.
        '   the same goes for iOffsetY.
        ' Boolean variables are also passed to indicate if the max offsets
        ' have been reached.
        '

        Dim iBoundsX As Integer
        Dim iBoundsY As Integer

        If m_BackWidth < m_iScrollWidth Then
            iBoundsX = 0
        Else
            iBoundsX = m_BackWidth - m_iScrollWidth
        End If

        If m_BackHeight < m_iScrollHeight Then
            iBoundsY = 0
        Else
            iBoundsY = m_BackHeight - m_iScrollHeight
        End If

        ' Offsets are clamped only at the high end; negative values pass through. With a
        ' background 800 wide and a window 320 wide, the largest offset is 480, and asking for 500
        ' gives 480 and bMaxX = True.
        If iOffsetX > iBoundsX Then
            iOffsetX = iBoundsX
            bMaxX = True
        Else
            bMaxX = False
        End If

        If iOffsetY > iBoundsY Then
            bMaxY = True
            iOffsetY = iBoundsY
        Else
            bMaxY = False
        End If

        Dim lWidth As Integer
        Dim lHeight As Integer

        ' When zoomed, the source is the whole background size starting at the offset, scaled into
        ' Zoom times that size.
        If m_Zoom = 1 Then
            m_gDoubleBuffer.DrawImage(m_bmBackground, New Rectangle(0, 0, m_iScrollWidth, m_iScrollHeight), _
                iOffsetX, iOffsetY, m_iScrollWidth, m_iScrollHeight, GraphicsUnit.Pixel, imaTransparency)
        Else
            lWidth = CInt(m_Zoom * m_BackWidth)
            lHeight = CInt(m_Zoom * m_BackHeight)
            m_gDoubleBuffer.DrawImage(m_bmBackground, New Rectangle(0, 0, lWidth, lHeight), _
                iOffsetX, iOffsetY, m_BackWidth, m_BackHeight, GraphicsUnit.Pixel, imaTransparency)
        End If

        ' The stored offsets are passed to EraseSprite on every flip.
        m_ScrollX = iOffsetX
        m_ScrollY = iOffsetY
    End Sub

    Public Sub DrawBackgroundScrollSetOffsets(ByVal iOffsetX As Integer, ByVal iOffsetY As Integer)
        '
        ' Sets the pointer into the image for background scrolling.
        ' This version does not limit the offsets
        ' and does not pass the Boolean variables
        '
        Dim lWidth As Integer
        Dim lHeight As Integer

        If m_Zoom = 1 Then
            m_gDoubleBuffer.DrawImage(m_bmBackground, New Rectangle(0, 0, m_iScrollWidth, m_iScrollHeight), _
                iOffsetX, iOffsetY, m_iScrollWidth, m_iScrollHeight, GraphicsUnit.Pixel, imaTransparency)
        Else
            lWidth = CInt(m_Zoom * m_BackWidth)
            lHeight = CInt(m_Zoom * m_BackHeight)
            m_gDoubleBuffer.DrawImage(m_bmBackground, New Rectangle(0, 0, lWidth, lHeight), _
                iOffsetX, iOffsetY, m_BackWidth, m_BackHeight, GraphicsUnit.Pixel, imaTransparency)
        End If

        m_ScrollX = iOffsetX
        m_ScrollY = iOffsetY
    End Sub

    Public Sub DrawBackgroundScrollGetOffsets(ByRef X As Integer, ByRef Y As Integer)
        '
        ' Returns the current scroll offsets
        '
        X = m_ScrollX
        Y = m_ScrollY
    End Sub

    Public Sub DrawBackgroundZoom(ByVal dPercent As Double)
        '
        ' Zooms the image by the percent passed.
        ' For example, passing 200 doubles the image size.
        '
        m_Zoom = dPercent / 100

        Dim lWidth As Integer
        Dim lHeight As Integer

        lWidth = CInt(m_Zoom * m_BackWidth)
        lHeight = CInt(m_Zoom * m_BackHeight)

        ' Clearing to white first means a zoom below 100 does not leave older pixels around the
        ' smaller image.
        m_gDoubleBuffer.Clear(Color.White)
        m_gDoubleBuffer.DrawImage(m_bmBackground, New Rectangle(0, 0, lWidth, lHeight), _
            m_ScrollX, m_ScrollY, m_BackWidth, m_BackHeight, GraphicsUnit.Pixel, imaTransparency)
    End Sub

    Public Sub DrawBackgroundZoomFitWindow()
        '
        ' Zooms to fit the window
        ' 
        Dim dfVertScale As Double
        Dim dfHorzScale As Double

        dfHorzScale = m_iScrollWidth * 1.0# / m_BackWidth
        dfVertScale = m_iScrollHeight * 1.0# / m_BackHeight

        ' The smaller scale is used so the whole image fits. A 320x240 window and a 640x360 image
        ' give 0.5 and about 0.667, so the zoom is 0.5 and the image is drawn at 320x180. A
        ' background must be loaded first, otherwise m_BackWidth is 0 and the scale is infinite.
        If dfVertScale < dfHorzScale Then
            m_Zoom = m_iScrollHeight * 1.0# / m_BackHeight
        Else
            m_Zoom = m_iScrollWidth * 1.0# / m_BackWidth
        End If

        Dim lWidth As Integer
        Dim lHeight As Integer

        lWidth = CInt(m_Zoom * m_BackWidth)
        lHeight = CInt(m_Zoom * m_BackHeight)

        m_gDoubleBuffer.Clear(Color.White)
        m_gDoubleBuffer.DrawImage(m_bmBackground, New Rectangle(0, 0, lWidth, lHeight), _
            m_ScrollX, m_ScrollY, m_BackWidth, m_BackHeight, GraphicsUnit.Pixel, imaTransparency)
    End Sub

    Public Function DrawBackgroundGetZoom() As Double
        '
        ' Returns the current zoom value as a percent 
        '
        DrawBackgroundGetZoom = m_Zoom * 100
    End Function

#End Region

#Region " Background Redraw "

    Private m_bmBGCopy As Bitmap
    Private m_HasCopy As Boolean = False

    Public Function DrawRedrawBackground(ByVal iX As Integer, ByVal iY As Integer, _
                    ByVal iWidth As Integer, ByVal iHeight As Integer) As Boolean

        ' Works only when DrawInit was called with bCopy. It restores the given area of
        ' m_bmBackground from the untouched copy, removing shapes drawn there with
        ' bDrawBackground. Nothing happens at any zoom other than 1, and the double buffer is not
        ' redrawn.
        If Not m_HasCopy Then
            Return False
        End If

        Dim dZoom As Double = m_Zoom
        Dim graphTemp As Graphics

        graphTemp = Graphics.FromImage(m_bmBackground)

        If dZoom = 1 Then
            graphTemp.DrawImage(m_bmBGCopy, New Rectangle(iX, iY, iWidth, iHeight), _
                    New Rectangle(iX, iY, iWidth, iHeight), GraphicsUnit.Pixel)
            graphTemp.Dispose()
            Return True
        End If

        graphTemp.Dispose()
        Return False
    End Function

#End Region

#Region " Angle/Distance Sub "
    ''' <summary>
    ''' Returns the heading from (a, b) to (c, d) in radians, in the range 0 to 2*PI, and the
    ''' distance through gDist. Y grows downward on screen, so the angle turns clockwise. (0,0) to
    ''' (10,0) gives 0, (0,0) to (0,10) gives about PI/2, and (0,0) to (3,4) sets gDist to 5.
    ''' </summary>
    Public Function AZ(ByVal a As Double, ByVal b As Double, ByVal c As Double, _
    ByVal d As Double, ByRef gDist As Double) As Double

        ' * The Azimuth function determines the angle/distance from (a, b) to (c, d)
        ' *   the +1E-09 is to prevent a division by zero for vertical lines

        Dim gAngle As Double
        Dim gRadAngle As Double
        Dim c2 As Double = c

        If a = c2 Then
            c2 = 0.000000001 + c2
        End If

        ' The distance uses the unshifted c, so the nudge for vertical lines does not change the
        ' length.
        gDist = Math.Sqrt((a - c) ^ 2 + (b - d) ^ 2)
        gAngle = System.Math.Atan((b - d) / (a - c2))

        ' Atan covers only -PI/2 to PI/2. The signs of the two deltas pick the quadrant, and Abs
        ' folds the result into it.
        If (c2 >= a And d >= b) Then
            gRadAngle = Math.Abs(gAngle)

        ElseIf (c2 >= a And d < b) Then
            gRadAngle = (2 * System.Math.PI) - Math.Abs(gAngle)

        ElseIf (c2 < a And d >= b) Then
            gRadAngle = System.Math.PI - Math.Abs(gAngle)
        Else
            gRadAngle = System.Math.PI + Math.Abs(gAngle)
        End If

        'Return angle in radians
        Return gRadAngle

    End Function
#End Region

#Region " Events and Delegate Declarations "

  Public Delegate Sub SpriteCollisionEventHandler(ByVal sprSprite1 As Sprite, _
      ByVal sprSprite2 As Sprite, ByVal iX As Integer, ByVal iY As Integer)
  Public Delegate Sub SpriteCollisionMouseEventHandler(ByVal sprSprite As Sprite, _
      ByVal x As Integer, ByVal y As Integer)
  Public Delegate Sub SpriteCollisionEdgeEventHandler(ByVal sprSprite As Sprite, _
      ByVal iEdge As Integer)
  Public Delegate Sub TimerFiredHandler()

#End Region

End Class
