''' <summary>
''' Each time the form is activated, it refills its labels and the waypoint checkbox from the
''' current record of the shared dbRSPoints recordset. When the form closes, it calls ReOpenPoints
''' and then shows formGPSMain and brings it to the front. Losing focus also brings formGPSMain
''' forward.
''' </summary>
Public Class frmEdit
    Inherits System.Windows.Forms.Form

    Private Sub frmEdit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' ** 4. Load Form with Info.

        Dim i As Integer

        Dim sMyText As String
        sMyText = dbRSPoints.Fields("MyText").ToString
        ' InStr gives a 1-based position, so any match is above zero; Replace then removes every
        ' occurrence of the tag before the name is shown.
        If InStr(sMyText, "[Waypoint]") > 0 Then
            cbWaypoint.Checked = True
        Else
            cbWaypoint.Checked = False
        End If

        LName.Text = Replace(sMyText, "[Waypoint]", "")
        LNorthing.Text = dbRSPoints.Fields("North").Value
        LEasting.Text = dbRSPoints.Fields("East").Value
        LElevation.Text = dbRSPoints.Fields("Elev").Value
        LLatitude.Text = dbRSPoints.Fields("GPSLat").Value
        LLongitude.Text = dbRSPoints.Fields("GPSLong").Value
        LAutoNum.Text = dbRSPoints.Fields("Point").Value
        LQuad.Text = dbRSPoints.Fields("Quad").ToString
        LSlice.Text = dbRSPoints.Fields("Slice").Value
        LFCode.Text = dbRSPoints.Fields("FCode").ToString
        LAttr.Text = dbRSPoints.Fields("Att").ToString 'attributes
        LClickN.Text = dbRSPoints.Fields("ClickN").Value
        LClickE.Text = dbRSPoints.Fields("ClickE").Value
        ' Only codes 1, 2 and 3 set a units label; any other value leaves LUnits with its previous
        ' text.
        i = dbRSPoints.Fields("Units").Value
        If i = 1 Then LUnits.Text = "Int'l Foot"
        If i = 2 Then LUnits.Text = "Meters"
        If i = 3 Then LUnits.Text = "US Foot"
    End Sub

    Private Sub frmEdit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ReOpenPoints()
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    Private Sub frmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmEdit_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' This runs on every loss of focus, not just on closing, so the main form comes forward
        ' whenever this form is left.
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub
End Class
