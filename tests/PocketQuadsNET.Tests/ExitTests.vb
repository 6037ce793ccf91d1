''' <summary>
''' Checks that the exit menu item saves the units and zone to the job's Defaults table, disposes or
''' clears each form, closes the job and stops the app.
''' </summary>
Public Class ExitTests
    <Fact>
    Public Sub ExitStoresTheDefaultsClosesEveryFormAndEndsTheProgram()
        App.Start()
        Dim sJob As String = NewJob("Exit")
        Dim frmMain As frmGPSMain = formGPSMain
        ' BeginInvoke queues the click without waiting, so this thread stays free to poll
        ' App.Running while the app shuts down.
        formSplash.BeginInvoke(Sub() formGPSMain.MenuItem10.PerformClick())
        Wait(Function() Not App.Running)

        Assert.False(JobIsOpen)
        Assert.True(frmMain.IsDisposed)
        Assert.Null(formSplash)
        Assert.Null(formGPS)
        Assert.Null(formSettings)
        Dim cn As New InTheHand.Data.Adoce.AdoceConnection
        cn.Open(sJob)
        Dim rs As New InTheHand.Data.Adoce.Recordset
        rs.Open("SELECT * From Defaults", cn, 3, 1)
        Assert.Equal(1, rs.Count)
        Assert.Equal({2, 12}, {CInt(rs.Fields("Units").Value), CInt(rs.Fields("Zone").Value)})
        cn.Close()
    End Sub
End Class
