''' <summary>
''' Covers creating, opening and forgetting job files. NewJob must yield an empty .ppq database that
''' is open, with the point number reset and its path stored under Settings/Job in the registry.
''' MenuItem3 must refuse an existing name and MenuItem4 reopens a job. The utilities form's Button4
''' blanks the stored path.
''' </summary>
Public Class JobFileTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub NewFileCreatesTheJobOpensItAndRemembersIt()
        Dim sJob As String = NewJob("New")
        Assert.True(IO.File.Exists(sJob))
        Assert.Empty(Rows(sJob, "SELECT * From Points"))
        Assert.Empty(Rows(sJob, "SELECT * From Lines"))
        Ui(Sub()
               Assert.True(JobIsOpen)
               Assert.Equal("New.ppq", formGPSMain.LJobName.Text)
               Assert.Equal(1, AutoPointNum)
           End Sub)
        Dim sReg As String = Nothing
        Assert.True((New RegAccess).GetValue("Settings", "Job", sReg))
        Assert.Equal(sJob, sReg)
    End Sub

    <Fact>
    Public Sub NewFileRefusesAnExistingFile()
        Dim sJob As String = NewJob("Existing")
        ' The existing path answers the new-file dialog, and both OKs dismiss the messages that
        ' follow.
        Dim shown = Run(Sub() formGPSMain.MenuItem3.PerformClick(), sJob, "OK", "OK")
        Assert.Equal("Overwriting existing files is not allowed.", shown.Last)
        Assert.Equal("Job not created.", Ui(Function() formGPSMain.tInfo.Text))
    End Sub

    <Fact>
    Public Sub OpenFileOpensAJobAndAMissingOneGetsItsMessage()
        Dim sJob As String = NewJob("Reopen")
        NewJob("Other")
        Run(Sub() formGPSMain.MenuItem4.PerformClick(), sJob)
        Ui(Sub()
               Assert.Equal(sJob, JobFileName)
               Assert.Equal("Reopen.ppq", formGPSMain.LJobName.Text)
           End Sub)
        Dim sMissing As String = IO.Path.Combine(Folder, "Missing.ppq")
        ' EstablishConnection is called directly with a path that was never created, which must
        ' leave no job open.
        Dim shown = Run(Sub() EstablishConnection(sMissing), "OK")
        Assert.Equal({sMissing & " not found."}, shown)
        Assert.False(Ui(Function() JobIsOpen))
        ' Reopens the good job so the app is left with a job open.
        Run(Sub() formGPSMain.MenuItem4.PerformClick(), sJob)
    End Sub

    <Fact>
    Public Sub ClearJobRegistryForgetsTheLastJob()
        NewJob("Forget")
        Run(Sub() formGPSMain.MenuItem30.PerformClick())
        Dim shown = Run(Sub() formUtilities.Button4.PerformClick(), "OK")
        Assert.Equal({"Registry cleared."}, shown)
        Dim sReg As String = Nothing
        Assert.True((New RegAccess).GetValue("Settings", "Job", sReg))
        Assert.Equal("", sReg)
    End Sub
End Class
