' Shows a satellite sky view in a DaltaDex GameWindow that fills the form except for a 60-pixel
' strip at the bottom. On load the window gets a background, fifty inactive sprites and a running
' timer, whose handler counts ticks in cycles of fifty. The button and the window's X both only
' hide the form, and Deactivate picks which GPS form comes forward.
Imports System.Data.SqlServerCe

Imports System.Data.Common

Imports InTheHand.Data.Adoce
Imports System.Math
Imports System

Public Class frmViewSats

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Protected m_sprExplode As New DaltaDex.ASprite.Sprite
    Protected m_bmStar As Bitmap
    Protected m_lTicks As Long
    Protected m_lTotalTime As Long
    Private Sub frmViewSats_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Globals.SatFile = Globals.MyPath + "GPS_Sats.gif"
        Game1 = New DaltaDex.ASprite.GameWindow
        Me.Controls.Add(Game1)
        With Game1
            .Size = New System.Drawing.Size(Me.Width, Me.Height - 60)
            .Left = 0
            .Top = 0
            .DrawInit(Me, Me.Width, Me.Height - 60, False, False)
        End With
        Dim MyBackgroundImage As Bitmap = New Bitmap(Globals.MyPath & IO.Path.DirectorySeparatorChar & "SatBG.bmp")
        Game1.DrawBackgroundImage(MyBackgroundImage, 0, 0, True)
        Game1.DrawSetTransparentColor(0, 0, 0)
        m_bmStar = New Bitmap(Globals.MyPath + IO.Path.DirectorySeparatorChar + "GPS_Sats.gif")
        ' m_bmStar must be loaded first, since every sprite added here is loaded from it.
        INITSats()
        Game1.TimerStartTimer(5)
        m_lTicks = 0
        m_lTotalTime = 0


        ' The centre comes from the game window's size, not the form's, so a 240 by 320 form gives
        ' 120 across and 130 down.
        Globals.SatDisplayCenterX = Game1.Width / 2
        Globals.SatDisplayCenterY = Game1.Height / 2

    End Sub
    Private Sub INITSats()
        Dim i As Integer

        For i = 1 To 50
            AddSAT(i)
        Next i


    End Sub
    Private Sub AddSAT(ByVal i As Integer)
        Dim sprSats As New DaltaDex.ASprite.Sprite

        sprSats = New DaltaDex.ASprite.Sprite
        With sprSats
            .Load(m_bmStar, 0, 0, 1, 16, 15, 1)
            .FrameSpeed = 1
            .X = 0
            .Y = 0
            .IsActive = False
        End With
        Game1.SpriteAdd(sprSats)
    End Sub
    ' timer
    Private Sub Game1_TimerFired() Handles Game1.TimerFired
        'timer has fired

        m_lTicks = m_lTicks + 1
        m_lTotalTime = m_lTotalTime + Game1.TimerGetFrameRate
        ' The counter runs from 1 to 50, and on the fiftieth tick both it and the summed frame
        ' rate go back to zero.
        If m_lTicks Mod 50 = 0 Then
            m_lTicks = 0
            m_lTotalTime = 0

        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hiding first means Deactivate finds the form invisible and leaves formGPS in front.
        Me.Hide()
        Globals.formGPS.Show()
        Globals.formGPS.BringToFront()

    End Sub

    Private Sub frmViewSats_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Hidden for the GPS window, the sky view leaves that one in front.
        If Not Visible Then Exit Sub
        ' Still visible here means another window took the focus, so the main GPS form is brought
        ' forward.
        Globals.formGPSMain.Show()
        Globals.formGPSMain.BringToFront()
    End Sub

    ''' <summary>
    ''' The window's X only hides the form, as on the Pocket PC, so its menu can show it again.
    ''' EndMyApp disposes it.
    ''' </summary>
    Private Sub frmViewSats_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Hide()
    End Sub
End Class
