''' <summary>
''' Imports points through a generated ASC file, then checks the point viewer's navigation and
''' search, and the details shown for a tapped point. The first test writes a third, deleted point
''' straight into the job's SQLite file between import and reopen, so the viewer shows a row the
''' import could not create.
''' </summary>
Public Class ViewTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub ViewDataBrowsesAndSearchesThePoints()
        Dim sJob As String = NewJob("View")
        ' MakeAsc builds the file that answers the import dialog; each row gives a name, northing
        ' and easting, then a number and the feature code, as the edit form later shows for P1.
        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("View", "P1,5044203.88,456287.745,1500,TREE", "P2,5050000,453000,1400,ROCK"), "OK")
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & sJob)
            cn.Open()
            ' P3 gets Deleted = 1 and a GPSLat of 45.55 and nothing else, so it reads as a deleted
            ' non-waypoint and later shows latitude 45°33' (0.55 × 60 = 33 minutes).
            Call New Mono.Data.Sqlite.SqliteCommand("INSERT INTO Points (Point, MyText, North, Deleted, GPSLat) VALUES (3, 'P3', 5040000, 1, 45.55)", cn).ExecuteNonQuery()
        End Using
        ' Reopening the job through MenuItem4, with the file path as the dialog answer, reloads
        ' the points, and the viewer then starts on the last record.
        Run(Sub() formGPSMain.MenuItem4.PerformClick(), sJob)
        Run(Sub() formGPSMain.MenuItem16.PerformClick())
        Dim Record As Func(Of String) = Function() Ui(Function() String.Join("|", formViewPoints.tName.Text, formViewPoints.tNorth.Text, formViewPoints.cbWaypoint.Checked, formViewPoints.cbDeleted.Checked, formViewPoints.LTotalRecords.Text))
        Assert.Equal("P3|5040000|False|True|3 of 3", Record())
        Run(Sub() formViewPoints.cFirst.PerformClick())
        Assert.Equal("P1|5044203.88|True|False|1 of 3", Record())
        Run(Sub() formViewPoints.cNext.PerformClick())
        Assert.Equal("P2|5050000|True|False|2 of 3", Record())
        Run(Sub() formViewPoints.cBack.PerformClick())
        Assert.Equal("P1|5044203.88|True|False|1 of 3", Record())
        Run(Sub() formViewPoints.cLast.PerformClick())
        Assert.Equal("P3|5040000|False|True|3 of 3", Record())

        ' The search text must include the [Waypoint] suffix to match P2, and since P2 came from
        ' the import without a GPSLat its latitude shows as zero.
        Assert.Equal({"Search", "P2[Waypoint] found."}, Run(Sub() formViewPoints.cSearch.PerformClick(), "P2[Waypoint]", "OK"))
        Assert.Equal("P2|5050000|True|False|2 of 3", Record())
        Assert.Equal("  0°00'00.00000""", Ui(Function() formViewPoints.tLat.Text))
        Assert.Equal({"Search", "P9 not found."}, Run(Sub() formViewPoints.cSearch.PerformClick(), "P9", "OK"))
        ' A failed search leaves the viewer on the last record, P3.
        Assert.Equal("P3|5040000|False|True|3 of 3", Record())
        Assert.Equal(" 45°33'00.00000""", Ui(Function() formViewPoints.tLat.Text))
    End Sub

    <Fact>
    Public Sub TapViewShowsTheWaypointNearATapAgainAfterItsFormWasClosed()
        NewJobOnQuad("TapView")
        Run(Sub() formGPSMain.MenuItem6.PerformClick(), MakeAsc("TapView", "P1,5044203.88,456287.745,1500,TREE"), "OK")
        TapOverview(4)
        Run(Sub() formGPSMain.MenuItem18.PerformClick())
        ' Two passes check that closing formEdit does not stop a later tap from opening it again
        ' with the same point.
        For i As Integer = 1 To 2
            ' The tap at (30, 145) on Game1 is expected to land near P1 after TapOverview(4), and
            ' Wait polls until formEdit shows P1 rather than reading it straight after the tap.
            Run(Sub() Tap(formGPSMain.Game1, 30, 145))
            Wait(Function() Ui(Function() formEdit.Visible AndAlso formEdit.LName.Text = "P1"))
            Assert.Equal({"5044203.88", "456287.745", "O45111E5", "TREE", "Meters"}, Ui(Function() {formEdit.LNorthing.Text, formEdit.LEasting.Text, formEdit.LQuad.Text, formEdit.LFCode.Text, formEdit.LUnits.Text}))
            Run(Sub() formEdit.Close())
        Next
        Run(Sub() formGPSMain.MenuItem18.PerformClick())
    End Sub
End Class
