' Shows one saved point at a time from the shared record set Files.dbRSPoints, with most text
' boxes data-bound to its columns. Latitude and longitude are not bound, so each handler that
' changes the position reads them again from Fields and formats them with DMS. Each such handler
' then calls IsDeleted for the deleted check box, ShowPosition for the "n of total" label, and
' Waypoint to take the "[Waypoint]" marker out of the shown name. Load sets up the bindings and
' ends on the last record, and Search scans forward from the first record for an exact name.
Partial Public Class frmViewPoints

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub cFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cFirst.Click
        Dim fld As String

        ' Moving the position through tName's binding context moves every box bound to dbRSPoints,
        ' and the code then treats Fields as the record at the new position.
        tName.BindingContext(Files.dbRSPoints).Position = 0
        fld = Files.dbRSPoints.Fields("GPSLat").ToString
        ' A blank coordinate is turned into "0" so CDbl does not throw on an empty string, and the
        ' box shows DMS(0).
        If fld = String.Empty Then fld = "0"
        tLat.Text = DMS(CDbl(fld))
        fld = Files.dbRSPoints.Fields("GPSLong").ToString
        If fld = String.Empty Then fld = "0"
        tLong.Text = DMS(CDbl(fld))

        IsDeleted()
        ShowPosition()
        Waypoint()

    End Sub
    Private Sub cBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cBack.Click
        tName.BindingContext(Files.dbRSPoints).Position -= 1
        Dim fld As String
        fld = Files.dbRSPoints.Fields("GPSLat").ToString
        If fld = String.Empty Then fld = "0"
        tLat.Text = DMS(CDbl(fld))
        fld = Files.dbRSPoints.Fields("GPSLong").ToString
        If fld = String.Empty Then fld = "0"
        tLong.Text = DMS(CDbl(fld))

        IsDeleted()
        ShowPosition()
        Waypoint()
    End Sub
    Private Sub cLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cLast.Click
        ' Count - 1 is the zero-based index of the last record, so with 12 records the position
        ' becomes 11.
        tName.BindingContext(Files.dbRSPoints).Position = tName.BindingContext(Files.dbRSPoints).Count - 1
        Dim fld As String
        fld = Files.dbRSPoints.Fields("GPSLat").ToString
        If fld = String.Empty Then fld = "0"
        tLat.Text = DMS(CDbl(fld))
        fld = Files.dbRSPoints.Fields("GPSLong").ToString
        If fld = String.Empty Then fld = "0"
        tLong.Text = DMS(CDbl(fld))

        IsDeleted()
        Waypoint()
        ShowPosition()
    End Sub
    Private Sub cNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cNext.Click
        tName.BindingContext(Files.dbRSPoints).Position += 1
        Dim fld As String
        fld = Files.dbRSPoints.Fields("GPSLat").ToString
        If fld = String.Empty Then fld = "0"
        tLat.Text = DMS(CDbl(fld))
        fld = Files.dbRSPoints.Fields("GPSLong").ToString
        If fld = String.Empty Then fld = "0"
        tLong.Text = DMS(CDbl(fld))

        IsDeleted()
        Waypoint()
        ShowPosition()
    End Sub
    Private Sub Waypoint()
        ' InStr is one-based and returns 0 when the marker is absent. For example,
        ' "Camp[Waypoint]" is shown as "Camp" and the check box is ticked.
        If InStr(Me.tName.Text, "[Waypoint]") > 0 Then
            Me.tName.Text = Replace(Me.tName.Text, "[Waypoint]", "")
            Me.cbWaypoint.Checked = True
        Else
            Me.cbWaypoint.Checked = False
        End If
    End Sub
    Private Sub cSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cSearch.Click
        Dim bFound As Boolean = False
        Dim ans As String

        ' The input panel is enabled only while the InputBox is open and is disabled again
        ' straight after.
        InputPanel1.Enabled = True
        ans = InputBox("Point Name?", "Search")
        InputPanel1.Enabled = False

        ' Cancelling the prompt or entering nothing returns an empty string, which leaves the
        ' position unchanged.
        If ans = "" Then Exit Sub

        WaitCursor(True)
        ' The tabs stay hidden and the wait cursor stays on for the whole scan, and both are
        ' restored before any message is shown.
        TabControl1.Visible = False

        tName.BindingContext(Files.dbRSPoints).Position = 0
        Do
            ' The comparison is exact and case-sensitive against the raw bound text. Waypoint is
            ' not called inside the loop, so a stored name that still holds "[Waypoint]" only
            ' matches an answer that includes the marker.
            If tName.Text = ans Then
                bFound = True
                Exit Do
            Else
                ' The loop stops at the last index before stepping past it. With 3 records it
                ' checks positions 0, 1 and 2, then leaves with bFound still False.
                If tName.BindingContext(Files.dbRSPoints).Position >= tName.BindingContext(Files.dbRSPoints).Count - 1 Then Exit Do
                tName.BindingContext(Files.dbRSPoints).Position += 1
            End If
        Loop Until tName.BindingContext(Files.dbRSPoints).Position = tName.BindingContext(Files.dbRSPoints).Count

        TabControl1.Visible = True
        WaitCursor(False)

        ' When nothing matches, the form stays on the last record and shows it.
        If bFound = True Then
            ShowMessage(ans & " found.", 1)
            ' Val returns 0 for an empty string, so this path needs no blank check before DMS.
            tLat.Text = DMS(Val(Files.dbRSPoints.Fields("GPSLat").ToString))
            tLong.Text = DMS(Val(Files.dbRSPoints.Fields("GPSLong").ToString))
            Me.IsDeleted()
            ShowPosition()
            Waypoint()
        Else
            ShowMessage(ans & " not found.", 1)
            cLast_Click(sender, e)
        End If
    End Sub

    Private Sub frmViewPoints_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fld As String

        TabControl1.Visible = False

        ' Each binding ties a box's Text to a named column, so navigation refreshes these boxes
        ' without further code.
        tName.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "MyText"))
        tNorth.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "North"))
        tEast.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "East"))
        fld = Files.dbRSPoints.Fields("GPSLat").ToString
        If fld = String.Empty Then fld = "0"
        tLat.Text = DMS(CDbl(fld))
        fld = Files.dbRSPoints.Fields("GPSLong").ToString
        If fld = String.Empty Then fld = "0"
        tLong.Text = DMS(CDbl(fld))
        tElev.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Elev"))
        tAutoNum.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Point"))
        tQuad.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Quad"))
        tSlice.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Slice"))
        tFCode.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "FCode"))
        tAtt.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Att"))
        tTapN.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "ClickN"))
        tTapE.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "ClickE"))
        tUnits.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Units"))
        tLayer.DataBindings.Add(New Binding("Text", Files.dbRSPoints, "Layer"))

        If Not IsDBNull(Files.dbRSPoints.Fields("Deleted").Value) Then
            Select Case Files.dbRSPoints.Fields("Deleted").Value
                Case 0
                    cbDeleted.Checked = False
                Case 1
                    cbDeleted.Checked = True
            End Select
        Else
            cbDeleted.Checked = False
        End If

        Me.Waypoint()
        TabControl1.Visible = True
        ShowPosition()

        ' Load finishes by jumping to the last record, which replaces the first-record values
        ' filled in above.
        cLast_Click(sender, e)

    End Sub
    ''' <summary>
    ''' A Deleted value of 0 clears the box and 1 ticks it. DBNull also clears it, and any other
    ''' value leaves the box as it was.
    ''' </summary>
    Private Sub IsDeleted()
        If Not IsDBNull(Files.dbRSPoints.Fields("Deleted").Value) Then
            Select Case Files.dbRSPoints.Fields("Deleted").Value
                Case 0
                    cbDeleted.Checked = False
                Case 1
                    cbDeleted.Checked = True
            End Select
        Else
            cbDeleted.Checked = False
        End If
    End Sub
    Private Sub ShowPosition()
        ' The binding position is zero-based, so adding 1 makes position 4 out of 10 records read
        ' "5 of 10".
        Dim Position As Long = Me.tName.BindingContext(Files.dbRSPoints).Position + 1
        LTotalRecords.Text = CStr(Position) & " of " & CStr(Files.dbRSPoints.Count)
    End Sub

    ''' <summary>
    ''' When this form loses focus, the main GPS form is shown and brought in front.
    ''' </summary>
    Private Sub frmViewPoints_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    ''' <summary>
    ''' The window's X only hides the form, as on the Pocket PC, so its menu can show it again.
    ''' EndMyApp disposes it.
    ''' </summary>
    Private Sub frmViewPoints_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Hide()
    End Sub
End Class
