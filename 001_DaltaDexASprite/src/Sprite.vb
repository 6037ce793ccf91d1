Option Strict On
Option Explicit On

Imports System.Drawing.Imaging
Imports System.Drawing

''' <summary>
''' A sprite whose frames are cut from one image strip. It keeps a position, a speed split into x
''' and y parts, and an optional lifetime. Frames are drawn with one colour treated as transparent.
''' </summary>
Public Class Sprite

#Region "Enumerations and Constants"
    Enum enumFrameDirection
        DirectionForward
        DirectionBackward
    End Enum
#End Region

#Region "Declarations"
    Const NUM_FRAMES As Integer = 256 'Maximum number of frames per sprite
    Const MAX_SPRITES As Integer = 1024 'Maximum number sprites at one time
    Dim m_bIsActive As Boolean 'Tracks if sprite is currently displayed
    Dim m_iDirAngle As Integer 'Degrees in motion (0-359)
    Dim m_iVelocity As Integer 'Speed of motion
    Dim m_XLoc As Integer 'x location
    Dim m_YLoc As Integer 'y location
    Dim m_XLocLast As Integer 'Previous x
    Dim m_YLocLast As Integer 'Previous y
    Dim m_XSpd As Double 'Horizontal speed
    Dim m_YSpd As Double 'Vertical speed
    Dim m_bMarkedForDelete As Boolean 'Marked for deletion from sprite array
    Dim m_iTotalFrames As Integer 'Total number of frames for this sprite
    Dim m_iCurFrame As Integer 'Current frame
    Dim m_iFrameSpeed As Integer 'Time frame interval used for animation
    Dim m_iFrameWidth As Integer 'Width of each frame
    Dim m_iFrameHeight As Integer 'Height of each frame
    ''' <summary>
    ''' The bound is an upper index, so there are NUM_FRAMES + 1 slots. Load does not check
    ''' iFrameCount against them.
    ''' </summary>
    Dim m_bmFrames(NUM_FRAMES) As Bitmap 'Pointer to array of bitmaps
    Dim m_iFrameDirection As enumFrameDirection 'Which way the frames move
    ''' <summary>
    ''' -1 means no lifetime. Animate only counts down while the value is above zero.
    ''' </summary>
    Dim m_iLifeTimeCounter As Integer = -1 'Lifetime counter
    ''' <summary>
    ''' Display always draws through these attributes, so frames are opaque until
    ''' DrawSetTransparentColor is called.
    ''' </summary>
    Dim imaTransparency As New ImageAttributes
#End Region

#Region "Public Procedures"
#Region "Construction"
    ''' <summary>
    ''' No frames are loaded here. Load must run before Display, NextFrame or Animate, because
    ''' NextFrame with zero frames divides by zero.
    ''' </summary>
    Sub New()
        IsActive = True
    End Sub
    Sub New(ByVal sFileName As String, ByVal iOffSetX As Integer, ByVal iOffSetY As Integer, ByVal iFrameCount As Integer, ByVal iFrameWidth As Integer, ByVal iFrameHeight As Integer, ByVal iFramesPerRow As Integer)
        IsActive = True
        Me.Load(sFileName, iOffSetX, iOffSetY, iFrameCount, iFrameWidth, iFrameHeight, iFramesPerRow)
    End Sub
    Sub New(ByVal b As Bitmap, ByVal iOffSetX As Integer, ByVal iOffSetY As Integer, ByVal iFrameCount As Integer, ByVal iFrameWidth As Integer, ByVal iFrameHeight As Integer, ByVal iFramesPerRow As Integer)
        IsActive = True
        Me.Load(b, iOffSetX, iOffSetY, iFrameCount, iFrameWidth, iFrameHeight, iFramesPerRow)
    End Sub
#End Region

#Region "Drawing Setup"
#Region "Active"
    Property IsActive() As Boolean
        Get
            IsActive = m_bIsActive
        End Get
        Set(ByVal Value As Boolean)
            m_bIsActive = Value
        End Set
    End Property
#End Region

#Region "Timers"
    ''' <summary>
    ''' Counter that can be used to track activity, animation time, or a lifetime. Also used as a timer.
    ''' </summary>
    ''' <value>An Integer counter.</value>
    ''' <returns>An Integer counter.</returns>
    Property LifeTimeCounter() As Integer
        Get
            LifeTimeCounter = m_iLifeTimeCounter
        End Get
        Set(ByVal Value As Integer)
            m_iLifeTimeCounter = Value
            ' Zero or a negative value leaves IsActive unchanged.
            If m_iLifeTimeCounter > 0 Then 'Turn on the lifetime counter
                'and flag the sprite as active
                IsActive = True
            End If
        End Set
    End Property
#End Region

#Region "Location"
    ''' <summary>
    ''' The sprite's left screen coordinate in pixels.
    ''' </summary>
    ''' <value>A long value containing the sprite's left screen coordinate in pixels.</value>
    ''' <returns>A long value containing the sprite's left screen coordinate in pixels.</returns>
    Public Property X() As Integer
        Get
            X = m_XLoc
        End Get
        Set(ByVal Value As Integer)
            m_XLoc = Value
        End Set
    End Property
    ''' <summary>
    ''' The sprite's top screen coordinate in pixels.
    ''' </summary>
    ''' <value>A long value containing the sprite's top screen coordinate in pixels.</value>
    ''' <returns>A long value containing the sprite's top screen coordinate in pixels.</returns>
    Public Property Y() As Integer
        Get
            Y = m_YLoc
        End Get
        Set(ByVal Value As Integer)
            m_YLoc = Value
        End Set
    End Property
#End Region

#Region "Frame Width and Height"
    ''' <summary>
    ''' The width of the sprite image in pixels.
    ''' </summary>
    ''' <value>A long value containing the sprite's width in pixels.</value>
    ''' <returns>A long value containing the sprite's width in pixels.</returns>
    ReadOnly Property Width() As Integer
        Get
            Width = m_iFrameWidth
        End Get
    End Property
    ''' <summary>
    ''' The height of the sprite image in pixels.
    ''' </summary>
    ''' <value>A long value containing the sprite's height in pixels.</value>
    ''' <returns>A long value containing the sprite's height in pixels.</returns>
    ReadOnly Property Height() As Integer
        Get
            Height = m_iFrameHeight
        End Get
    End Property

#End Region
#End Region

#Region "Movement"
#Region "Direction"
    ''' <summary>
    ''' The sprite's movement direction in degrees.
    ''' </summary>
    ''' <value>A long value containing the sprite's movement direction in degrees.</value>
    ''' <returns>A long value containing the sprite's movement direction in degrees.</returns>
    Property Direction() As Integer
        Get
            Direction = m_iDirAngle
        End Get
        Set(ByVal Value As Integer)
            Dim radians As Double

            'Set the direction and velocity
            m_iDirAngle = Value
            ' Direction and Velocity both rebuild the x and y speeds, so they can be set in either
            ' order. Velocity 5 at 90 degrees gives XSpd about 0 and YSpd 5, which moves the
            ' sprite down.
            radians = m_iDirAngle * (Math.PI / 180)
            m_XSpd = m_iVelocity * Math.Cos(radians)
            m_YSpd = m_iVelocity * Math.Sin(radians)
        End Set
    End Property
#End Region

#Region "Velocity"
    ''' <summary>
    ''' The speed with which the sprite is moving in the current movement direction.
    ''' </summary>
    ''' <value>A long value containing the current speed of movement.</value>
    ''' <returns>A long value containing the current speed of movement.</returns>
    Property Velocity() As Integer
        Get
            Velocity = m_iVelocity
        End Get
        Set(ByVal Value As Integer)
            Dim radians As Double

            'Set the velocity And direction
            m_iVelocity = Value
            radians = m_iDirAngle * (Math.PI / 180)
            m_XSpd = m_iVelocity * Math.Cos(radians)
            m_YSpd = m_iVelocity * Math.Sin(radians)
        End Set
    End Property
#End Region
#End Region

#Region "Set Hit Detection"
    ''' <summary>
    ''' Whether the point (x,y) lies within the sprite's bounds.
    ''' </summary>
    ''' <param name="x">The x coordinate.</param>
    ''' <param name="y">The y coordinate.</param>
    ''' <returns>If true, then the point lies within the sprite's bounds.</returns>
    ReadOnly Property IntersectsPoint(ByVal x As Integer, ByVal y As Integer) As Boolean
        Get
            ' The comparisons are strict, so points on the sprite's edges count as outside. Before
            ' Load, Width and Height are 0 and no point matches.
            If x > Me.X And x < (Me.X + Me.Width) And y > Me.Y And y < (Me.Height + Me.Y) Then
                IntersectsPoint = True
            Else
                IntersectsPoint = False
            End If
        End Get
    End Property
#End Region

#Region "Drawing"
    ''' <summary>
    ''' Sets the Transparent Color
    ''' </summary>
    ''' <param name="red">The amount of red in the Transparent Color (0-255) </param>
    ''' <param name="green">The amount of green in the Transparent Color (0-255) </param>
    ''' <param name="blue">The amount of blue in the Transparent Color (0-255) </param>
    Sub DrawSetTransparentColor(ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte)
        ' Same low and high key, so exactly one colour becomes transparent. Alpha is fully opaque.
        Dim clr As Color = Color.FromArgb(red, green, blue)
        imaTransparency.SetColorKey(clr, clr)
    End Sub
    ''' <summary>
    ''' Restores the background where the sprite was drawn before the last Animate. Call it after
    ''' Animate and before Display.
    ''' </summary>
    Sub EraseSprite(ByVal g As Graphics, ByVal bmBack As Bitmap, ByVal ScrollX As Integer, ByVal ScrollY As Integer, ByVal Zoom As Double)
        Dim bm As Bitmap
        Dim gr As Graphics
        Dim bmWidth, bmHeight As Integer

        ' Only an exact 1 takes the direct copy.
        If Zoom = 1 Then
            'Erase the sprite from its old location
            g.DrawImage(bmBack, New Rectangle(m_XLocLast, m_YLocLast, m_iFrameWidth, m_iFrameHeight), _
                New Rectangle(m_XLocLast + ScrollX, m_YLocLast + ScrollY, m_iFrameWidth, m_iFrameHeight), _
                GraphicsUnit.Pixel)
        Else
            'Define the bitmap sizes and offsets
            If Zoom > 1 Then
                bmWidth = CInt(m_iFrameWidth * Zoom)
                bmHeight = CInt(m_iFrameHeight * Zoom)
            Else
                bmWidth = m_iFrameWidth
                bmHeight = m_iFrameHeight
            End If

            'Create the in-memory bitmap image
            bm = New Bitmap(bmWidth, bmHeight)
            gr = Graphics.FromImage(bm)

            'Draw the back buffer image on the in-memory bitmap
            If Zoom > 1 Then
                ' The old position is divided by Zoom before scrolling is added: Zoom 2, last X
                ' 100, ScrollX 10 gives source X 60.
                gr.DrawImage(bmBack, New Rectangle(0, 0, CInt(m_iFrameWidth * Zoom), CInt(m_iFrameHeight * Zoom)), _
                    New Rectangle(CInt(m_XLocLast / Zoom + ScrollX), CInt(m_YLocLast / Zoom + ScrollY), _
                    m_iFrameWidth, m_iFrameHeight), _
                    GraphicsUnit.Pixel)
            Else
                ' Below 1 the source area is widened: Zoom 0.5 with a 32 pixel frame reads 64
                ' pixels and squeezes them into 32.
                gr.DrawImage(bmBack, New Rectangle(0, 0, m_iFrameWidth, m_iFrameHeight), _
                    New Rectangle(CInt(m_XLocLast / Zoom + ScrollX), CInt(m_YLocLast / Zoom + ScrollY), _
                    CInt(m_iFrameWidth / Zoom), CInt(m_iFrameHeight / Zoom)), _
                    GraphicsUnit.Pixel)
            End If

            'Draw the in-memory bitmap image onto the actual screen
            g.DrawImage(bm, New Rectangle(m_XLocLast, m_YLocLast, m_iFrameWidth, m_iFrameHeight), _
                New Rectangle(0, 0, m_iFrameWidth, m_iFrameHeight), _
                GraphicsUnit.Pixel)

            'Clean up objects
            gr.Dispose()
            bm.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' IsActive is not checked here, so the caller decides whether to draw. The current frame must
    ''' exist.
    ''' </summary>
    Sub Display(ByVal g As Graphics)
        'Draw the sprite in its current location
        g.DrawImage(m_bmFrames(m_iCurFrame), New Rectangle(m_XLoc, m_YLoc, m_bmFrames(m_iCurFrame).Width, m_bmFrames(m_iCurFrame).Height), _
            0, 0, m_bmFrames(m_iCurFrame).Width, m_bmFrames(m_iCurFrame).Height, GraphicsUnit.Pixel, _
            imaTransparency)
    End Sub
    ''' <summary>
    '''  Move to the next frame. Resets at max number of frames.
    ''' </summary>
    Sub NextFrame()
        ' With 4 frames, frame 3 wraps to 0.
        m_iCurFrame = (m_iCurFrame + 1) Mod m_iTotalFrames
    End Sub

    ''' <summary>
    ''' Move to the prev frame. Sets at max frame when below zero.
    ''' </summary>
    Sub PrevFrame()
        m_iCurFrame -= 1
        If m_iCurFrame < 0 Then
            m_iCurFrame = m_iTotalFrames - 1
        End If
    End Sub
#End Region

#Region "Frame"
    ''' <summary>
    ''' The index of the sprite's current animation frame.
    ''' </summary>
    ''' <value>A long value containing the index of the sprite's current animation frame.</value>
    ''' <returns>A long value containing the index of the sprite's current animation frame.</returns>
    Property CurrentFrame() As Object
        Get
            CurrentFrame = m_iCurFrame
        End Get
        Set(ByVal Value As Object)
            ' Any value CInt accepts is stored with no range check. An index past the loaded
            ' frames makes Display fail.
            m_iCurFrame = CInt(Value)
        End Set
    End Property
#End Region

#Region "Marked For Delete"
    ''' <summary>
    ''' Tracks whether the sprite has been marked for deletion from the array.
    ''' </summary>
    ''' <value>A Boolean value indicating that the sprite should be deleted from the sprite array.</value>
    ''' <returns>If True, then the sprite should be deleted from the sprite array.</returns>
    Property MarkedForDelete() As Boolean
        Get
            MarkedForDelete = m_bMarkedForDelete
        End Get
        Set(ByVal Value As Boolean)
            m_bMarkedForDelete = Value
            ' Clearing the mark does not reactivate the sprite.
            If m_bMarkedForDelete Then
                IsActive = False
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Frame Animation"
    ''' <summary>
    ''' Turns on an animation cycle for the sprite. All normal timers still work. Sets the next frame of animation, moves the sprite and counts down the lifetime. 
    ''' </summary>
    Sub Animate()
        ' Steps FrameSpeed frames per call. Zero or a negative value leaves the frame unchanged.
        ' With FrameSpeed 2 and 5 frames forward, frame 4 becomes 1.
        Dim i As Integer

        'Set the next frame of animation
        For i = 1 To FrameSpeed
            If FrameDirection = enumFrameDirection.DirectionForward Then
                NextFrame()
            Else
                PrevFrame()
            End If
        Next i

        'Update the sprite's position
        m_XLocLast = m_XLoc
        m_YLocLast = m_YLoc
        ' Each speed is rounded on its own: velocity 5 at 45 degrees gives 3.54, which rounds to 4
        ' on each axis. That moves about 5.66 pixels per tick.
        m_XLoc = m_XLoc + CInt(m_XSpd)
        m_YLoc = m_YLoc + CInt(m_YSpd)

        ' A counter set to 3 deactivates the sprite on the third call. It then stays at 0 and is
        ' not counted again.
        If Me.LifeTimeCounter > 0 Then 'Time the event
            LifeTimeCounter = LifeTimeCounter - 1
            If LifeTimeCounter = 0 Then 'When the timer reaches zero, the time has expired
                IsActive = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Speed of animation in ticks.
    ''' </summary>
    ''' <value>An activity for the timer.</value>
    ''' <returns>The current ticks for the frame speed.</returns>
    Property FrameSpeed() As Integer
        Get
            FrameSpeed = m_iFrameSpeed
        End Get
        Set(ByVal Value As Integer)
            m_iFrameSpeed = Value
        End Set
    End Property
    ''' <summary>
    ''' Direction of sprite in the animation cycle.
    ''' </summary>
    ''' <value>Direction Forward or Backward.</value>
    ''' <returns>The current direction for a animation cycle.</returns>
    Property FrameDirection() As enumFrameDirection
        Get
            FrameDirection = m_iFrameDirection
        End Get
        Set(ByVal Value As enumFrameDirection)
            m_iFrameDirection = Value
        End Set
    End Property
#End Region

#Region "Load From File Or Bitmap"
    ''' <summary>
    ''' Loads in a bitmap and breaks from an image strip into separate images.
    ''' </summary>
    Sub Load(ByVal sFileName As String, ByVal iOffSetX As Integer, ByVal iOffSetY As Integer, ByVal iFrameCount As Integer, ByVal iFrameWidth As Integer, ByVal iFrameHeight As Integer, ByVal iFramesPerRow As Integer)
        Dim bmImage As Bitmap = Nothing
        bmImage = New Bitmap(sFileName)
        Me.Load(bmImage, iOffSetX, iOffSetY, iFrameCount, iFrameWidth, iFrameHeight, iFramesPerRow)
        bmImage.Dispose()
    End Sub

    ''' <summary>
    ''' Loads in a bitmap and breaks from an image strip into separate images.
    ''' </summary>
    Sub Load(ByVal b As Bitmap, ByVal iOffSetX As Integer, ByVal iOffSetY As Integer, ByVal iFrameCount As Integer, ByVal iFrameWidth As Integer, ByVal iFrameHeight As Integer, ByVal iFramesPerRow As Integer)
        Dim i As Integer
        Dim gr As Graphics
        Dim bOkToLoad As Boolean
        Dim iStartX As Integer = iOffSetX

        'Verify that the image is valid
        bOkToLoad = True

        'Verify that a width and height of at least one was provided
        If iFrameWidth < 1 Or iFrameHeight < 1 Then
            Throw New Exception("Sprite.Load: Invalid frame size.")
        End If

        'Dimension the sprite's array of bitmaps
        For i = 0 To iFrameCount - 1
            ' A second Load replaces the frames, so the old bitmaps are freed and the total is
            ' the new frame count.
            If m_bmFrames(i) IsNot Nothing Then m_bmFrames(i).Dispose()
            m_bmFrames(i) = New Bitmap(iFrameWidth, iFrameHeight)
            m_iTotalFrames = i + 1
        Next i

        If bOkToLoad Then
            'Copy the sprite image to the proper bitmap in the sprite's array
            For i = 0 To iFrameCount - 1
                ' New rows restart at the starting iOffSetX. With 3 per row and 32x32 frames from
                ' (8,0), frame 3 comes from (8,32).
                If i > 0 And i Mod iFramesPerRow = 0 Then
                    'Move down to next row
                    iOffSetY += iFrameHeight
                    iOffSetX = iStartX
                End If

                'Draw this frame to the buffer bitmap
                gr = Graphics.FromImage(m_bmFrames(i))
                gr.DrawImage(b, New Rectangle(0, 0, iFrameWidth, iFrameHeight), _
                    New Rectangle(iOffSetX, iOffSetY, iFrameWidth, iFrameHeight), _
                    GraphicsUnit.Pixel)

                'Increment the offset
                iOffSetX = iOffSetX + iFrameWidth

                'Free memory
                gr.Dispose()
            Next i
        End If

        'Save the frame's width and height
        m_iFrameWidth = iFrameWidth
        m_iFrameHeight = iFrameHeight
    End Sub
#End Region
End Class
