''' <summary>
''' Drives the main form's point-entry panel on the app's UI thread and checks the results in the
''' job database and on the map. Each test starts the app, makes a job, opens the panel with
''' MenuItem12, fills its fields and presses AddSave. The strings after a Run action reply to the
''' dialogs that action raises, and Run's result lists the messages those dialogs showed. Tests put
''' the panel back into northing/easting mode at the end so later tests find it that way.
''' </summary>
Public Class EnterPointTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub ATypedNorthingAndEastingIsStoredAndDrawnOnTheQuad()
        Dim sJob As String = NewJobOnQuad("EnterNE")
        Assert.Equal({"Invalid Northing."}, Run(Sub()
                                                    formGPSMain.MenuItem12.PerformClick()
                                                    formGPSMain.NorthingIn.Text = "5050000x"
                                                    formGPSMain.AddSave.PerformClick()
                                                End Sub, "OK"))
        ' The rejected entry leaves the first slice loaded.
        Assert.Equal(1, ImageIndex)
        Run(Sub()
                formGPSMain.NorthingIn.Text = "5050000"
                formGPSMain.EastingIn.Text = "453000"
                formGPSMain.ElevationIn.Text = "1500"
                formGPSMain.FCIn.Text = "TREE"
                formGPSMain.AddSave.PerformClick()
            End Sub)
        Dim row = Rows(sJob, "SELECT * From Points").Single
        ' The typed point gets the next number, 1, as its text, and it lands in the quad O45111E5
        ' with slice 0.
        Assert.Equal({"1[Waypoint]", "O45111E5", "0", "TREE"}, {row("MyText"), row("Quad"), row("Slice"), row("FCode")})
        Assert.Equal({5050000.0, 453000.0, 1500.0}, {row("North"), row("East"), row("Elev")})
        Assert.Equal("2", Ui(Function() formGPSMain.PointNumIn.Text))
        ' The quad's upper-left corner is 5052600 N, 451000 E at 10 units a pixel, so 453000 E
        ' gives x = (453000 - 451000) / 10 = 200 and 5050000 N gives y = (5052600 - 5050000) / 10
        ' = 260.
        Assert.Equal(Color.DarkViolet.ToArgb, MapPixel(200, 260))
    End Sub

    <Fact>
    Public Sub ALatitudeAndLongitudeIsConvertedInTheJobZoneWhichMustBeChosen()
        Dim sJob As String = NewJob("EnterLL")
        Dim shown As List(Of String) = Nothing
        ' Zone index 0 means no job zone and is refused. Index 12 then repeats the same entry, and
        ' only that last pass's messages reach the Assert.Empty below.
        For Each iZone As Integer In {0, 12}
            shown = Run(Sub()
                            formSettings.Combo2.SelectedIndex = iZone
                            formGPSMain.MenuItem12.PerformClick()
                            formGPSMain.cbDMS.Checked = False
                            formGPSMain.oLatLong.Checked = True
                            formGPSMain.NorthingIn.Text = "45.55"
                            formGPSMain.EastingIn.Text = "111.56"
                            formGPSMain.AddSave.PerformClick()
                            formGPSMain.oNorthEast.Checked = True
                        End Sub, "OK")
            If iZone = 0 Then Assert.Equal({"Select a Job zone."}, shown)
        Next
        Assert.Empty(shown)
        Dim row = Rows(sJob, "SELECT * From Points").Single
        ' In zone 12, 45.55 N, 111.56 W converts to these grid values, and the raw latitude and
        ' longitude are kept beside them.
        Assert.Equal(5044203.88, CDbl(row("North")), 3)
        Assert.Equal(456287.745, CDbl(row("East")), 3)
        Assert.Equal({45.55, 111.56}, {row("GPSLat"), row("GPSLong")})
    End Sub

    <Fact>
    Public Sub TheDmsKeypadHandsItsValueBackToTheField()
        NewJob("EnterDMS")
        Run(Sub()
                formGPSMain.MenuItem12.PerformClick()
                formGPSMain.oLatLong.Checked = True
                formGPSMain.cbDMS.Checked = True
                formGPSMain.NorthingIn.Focus()
            End Sub)
        ' 45°33'36" is 45 + 33/60 + 36/3600 = 45.56 decimal degrees.
        Keypad("453336")
        Wait(Function() Ui(Function() formGPSMain.NorthingIn.Text) = "45.56")
        Ui(Sub() formGPSMain.oNorthEast.Checked = True)
    End Sub
End Class
