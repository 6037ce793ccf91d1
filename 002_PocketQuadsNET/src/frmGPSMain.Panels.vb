Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.Windows.Forms.DataGrid
Imports System.Globalization.CultureInfo
Imports System.Drawing


Partial Public Class frmGPSMain
    Inherits System.Windows.Forms.Form

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        'Add Saved Pt Location
        With fRecord
            .Top = 0
            .Left = 0
            .Visible = True
            .BringToFront()
        End With
    End Sub
    Private Sub tRecordText_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tRecordText.GotFocus
        'Turn ON InputPanel1
        InputPanel1.Enabled = True
    End Sub
    Private Sub tRecordText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tRecordText.LostFocus
        'Turn OFF InputPanel1
        InputPanel1.Enabled = False
    End Sub
    Private Sub tInterval_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tInterval.GotFocus
        'Turn ON InputPanel1
        InputPanel1.Enabled = True
    End Sub
    Private Sub tInterval_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tInterval.LostFocus
        'Turn OFF InputPanel1
        InputPanel1.Enabled = False
    End Sub
    Private Sub Game1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Game1.MouseDown
        '4Dir is Pushed and We press the mouse button down
        If btn4Dir.Pushed = True Then
            If TapEdit = True Then 'we are editing a tap point. We single click once on the point to start editing then again at the new location.
                ' While a tap point or its distance is being edited, a press is handled as a
                ' release. A single tap then finishes the edit at the new location.
                Game1_MouseUp(sender, e)
            ElseIf TapDist = True Then 'we are editing a tap point distance. We single click once on the point to start editing then again at the new location.
                Game1_MouseUp(sender, e)
            Else 'We are not editing something from tap ...
            End If
            ' On the device a stylus move came next, so this tap's lift did not count a second time.
            If TapEdit Or TapDist Then Game1_MouseMove(sender, e)
        End If
    End Sub
    Private Sub cbNE_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNE.CheckStateChanged
        ' Checking N/E disables the other option, and unchecking enables it again.
        If cbNE.Checked = True Then
            cbBg.Enabled = False
        Else
            cbBg.Enabled = True
        End If
    End Sub
    Private Sub tStakePt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tStakePt.GotFocus
        InputPanel1.Enabled = True
        ' Selecting all the text lets a new point number replace the old one. Errors are ignored
        ' only for the selection, then normal error handling resumes.
        On Error Resume Next
        If Len(tStakePt.Text) > 0 Then
            tStakePt.SelectionStart = 0
            tStakePt.SelectionLength = Len(tStakePt.Text)
        End If
        On Error GoTo 0
    End Sub
    Private Sub tStakePt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tStakePt.LostFocus
        InputPanel1.Enabled = False
    End Sub
    Private Sub tStakePt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tStakePt.KeyPress
        ' Character 13 is Enter. Marking it handled keeps it out of the text box. With an empty
        ' point the keyboard panel stays open.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            If tStakePt.Text <> "" Then
                GetStakeoutNE()
                InputPanel1.Enabled = False
            End If
        End If
    End Sub
    Private Sub cMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMin.Click
        Label10.Visible = False
        oTo.Visible = False
        oFrom.Visible = False
        cbNE.Visible = False
        cbBg.Visible = False
        PicDir.Visible = False
        tStakePt.Visible = False
        cGo.Visible = False
        cMin.Visible = False
        cTap.Visible = False
        ' These sizes are tied to fStakeout_MouseDown, which tests for Height = 41 to tell that
        ' the frame is collapsed. Change both places together.
        LStakeAz.Top = 16
        LStakeDist.Top = 16
        fStakeout.Height = 41

    End Sub
    Private Sub cTap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cTap.Click
        TapSearch = True

        fStakeout.Visible = False
        InputPanel1.Enabled = False
        ' The toolbar buttons are reached through formGPSMain, so the shared form instance is
        ' changed and not necessarily Me.
        formGPSMain.btnStake.Pushed = False
        formGPSMain.btn4Dir.Pushed = False
    End Sub

    Private Sub oRefNorth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oRefNorth.CheckedChanged
        ' The momentum azimuth and distance fields are shown only with the momentum reference.
        If oRefNorth.Checked = True Then
            Label14.Visible = False
            LMoveAz.Visible = False
            LPointAz.Visible = False
            tDistGT.Visible = False
        End If
    End Sub
    Private Sub oRefMomentum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oRefMomentum.CheckedChanged
        If oRefMomentum.Checked = True Then
            Label14.Visible = True
            LMoveAz.Visible = True
            LPointAz.Visible = True
            tDistGT.Visible = True
        End If
    End Sub
    Private Sub tDistGT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tDistGT.GotFocus
        InputPanel1.Enabled = True
    End Sub
    Private Sub tDistGT_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tDistGT.LostFocus
        InputPanel1.Enabled = False
    End Sub
    Private Sub fStakeout_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fStakeout.MouseDown
        'Handles mouse Down

        If fStakeout.Height = 41 Then
            fStakeout.Height = 232
            Label10.Visible = True
            oTo.Visible = True
            oFrom.Visible = True
            cbNE.Visible = True
            cbBg.Visible = True
            PicDir.Visible = True
            tStakePt.Visible = True
            cGo.Visible = True
            cMin.Visible = True
            cTap.Visible = True
            LStakeAz.Top = 128
            LStakeDist.Top = 128
        Else
            FrameX = e.X  'get initial location of mouse.
            FrameY = e.Y  'get initial location of mouse.
            FrameMove = True 'allow moving of the frame.
        End If
    End Sub
    Private Sub fStakeout_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fStakeout.MouseMove
        'Handles mouse Move - IF we are moving the frame
        If FrameMove = True Then
            With fStakeout
                ' e.X and e.Y are relative to the frame, which moves under the finger. FrameX and
                ' FrameY stay as the press point, so each move is measured from there. The offset
                ' is doubled, so a 5 pixel drag moves the frame 10 pixels.
                .Top = CSng(.Top) + 2 * (e.Y - FrameY)
                .Left = CSng(.Left) + 2 * (e.X - FrameX)
            End With
        End If
    End Sub
    Private Sub fStakeout_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fStakeout.MouseUp
        'stop moving the frame.
        FrameMove = False
    End Sub
    Private Sub cGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cGo.Click

        ' A non-numeric distance falls back to 3, and the box is rewritten so the shown value
        ' matches the one used.
        If IsNumeric(tDistGT.Text) = True Then
            gChangeD = tDistGT.Text
        Else
            gChangeD = 3
            tDistGT.Text = "3"
        End If

        ' Any caption other than "Go" means staking is running. The button then stops it and
        ' resets the caption.
        If cGo.Text = "Go" Then
            If tStakePt.Text <> "" Then
                GetStakeoutNE()
                InputPanel1.Enabled = False
            End If
        Else
            cGo.Text = "Go"
            IsStaking = False
        End If

    End Sub
    Private Sub PicDir_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicDir.Paint
        'Paint the direction arrow

        Dim myGameBufferGraphics As Graphics
        Dim myPen As New Pen(Color.Black)
        Dim xx(2), yy(2) As Double
        myGameBufferGraphics = e.Graphics
        myGameBufferGraphics.Clear(Color.WhiteSmoke)

        'Get our dimensions for the screen
        Dim myAngle As Double = gNavAzimuth 'this is the degree angle the arrow points to.
        Dim myBoxHeight As Double = formGPSMain.PicDir.Height
        Dim myBoxWidth As Double = formGPSMain.PicDir.Width
        Dim Poix, Poiy, MidX, MidY, TpX, TpY As Double

        MidX = myBoxWidth / 2
        MidY = myBoxHeight / 2

        'tip of the arrow
        Poiy = MidY - Math.Cos(RAD(myAngle)) * (myBoxHeight / 2) : Poix = MidX + Math.Sin(RAD(myAngle)) * (myBoxWidth / 2)
        ' The tail is the same length as the tip, on the opposite side, so the shaft runs through
        ' the centre. For example, in a 100 x 100 box at 90 degrees the tip is at (100,50) and the
        ' tail at (0,50).
        myAngle = myAngle + 180 'the tail is across from the tip.
        TpX = MidX + Math.Sin(RAD(myAngle)) * (myBoxWidth / 2) : TpY = MidY - Math.Cos(RAD(myAngle)) * (myBoxHeight / 2)
        'first head line, 22.5 degrees off the tail direction
        myAngle = myAngle + 22.5
        yy(1) = Poiy - Math.Cos(RAD(myAngle)) * (myBoxWidth / 8) : xx(1) = Poix + Math.Sin(RAD(myAngle)) * (myBoxWidth / 8)
        'second head line, 22.5 degrees to the other side
        myAngle = myAngle - 45
        If myAngle < 0 Then myAngle = myAngle + 360
        yy(2) = Poiy - Math.Cos(RAD(myAngle)) * (myBoxWidth / 8) : xx(2) = Poix + Math.Sin(RAD(myAngle)) * (myBoxWidth / 8)

        With myGameBufferGraphics
            .DrawLine(myPen, CInt(MidX), CInt(MidY), CInt(Poix), CInt(Poiy))
            .DrawLine(myPen, CInt(MidX), CInt(MidY), CInt(TpX), CInt(TpY))
            .DrawLine(myPen, CInt(Poix), CInt(Poiy), CInt(xx(1)), CInt(yy(1)))
            .DrawLine(myPen, CInt(Poix), CInt(Poiy), CInt(xx(2)), CInt(yy(2)))
        End With

        myPen.Dispose()

    End Sub

    Private Sub frmGPSMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' "DMSBACK" means the DMS entry was cancelled, so only the tag is cleared.
        If gTag = "DMSBACK" Then
            gTag = String.Empty 'do nothing
        ElseIf gTag = "DMSGO" Then
            ' Only 1 (northing) and 2 (easting) place the DMS value. Any other value just clears
            ' the returned state.
            If gLatLongEntry = 1 Then
                'we will place the value in the northing position on the main stake form
                Me.NorthingIn.Text = gDMSReturn
            ElseIf gLatLongEntry = 2 Then
                'we will place the value in the easting position on the main stake form
                Me.EastingIn.Text = gDMSReturn
            End If
            'clean up.
            gTag = String.Empty
            gLatLongEntry = 0
            gDMSReturn = String.Empty
        End If

    End Sub

    Private Sub NorthingIn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NorthingIn.TextChanged

    End Sub

    Private Sub tmrWaitCursor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrWaitCursor.Tick

        ' The timer is stopped before the cursor is restored, so it fires only once per start.
        tmrWaitCursor.Enabled = False
        Call WaitCursor(False)
    End Sub
    Private Sub PicDir_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicDir.ParentChanged

    End Sub
    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click
        'active or inactive - Overview of the current site
        MenuItem41.Checked = Not MenuItem41.Checked
    End Sub
    Private Sub fOverview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fOverview.Click
        'No code is needed.
    End Sub
    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem42.Click
        'active or inactive - Tap distance box on overview
        MenuItem42.Checked = Not MenuItem42.Checked
        'certain options need to be defaulted for the box display
        If MenuItem42.Checked = True Then
            With fTapData
                .Top = 0
                .Left = 0
                .Visible = True
                .BringToFront()
            End With
        Else
            With fTapData
                .Visible = False
            End With
        End If
    End Sub
    Private Sub fTapDistance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fTapDistance.Click
        'No code is needed.

    End Sub

    Private Sub fTapData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fTapData.Click
        'no code needed. The application needs a click to register it can go to the mouse move event
    End Sub
    Private Sub fTapData_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fTapData.MouseDown
        'Handles mouse Down
        FrameX = e.X  'get initial location of mouse.
        FrameY = e.Y  'get initial location of mouse.
        FrameMove = True 'allow moving of the frame.
    End Sub
    Private Sub fTapData_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fTapData.MouseMove
        'Handles mouse Move - IF we are moving the frame
        If FrameMove = True Then
            With fTapData
                .Top = CSng(.Top) + 2 * (e.Y - FrameY)
                .Left = CSng(.Left) + 2 * (e.X - FrameX)
            End With
        End If
    End Sub
    Private Sub fTapData_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fTapData.MouseUp
        'stop moving the frame.
        FrameMove = False
    End Sub
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
    End Sub
End Class
