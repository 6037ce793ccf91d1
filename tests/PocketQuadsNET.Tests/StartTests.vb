''' <summary>
''' Checks the state the application reaches after App.Start, which the constructor calls before
''' each test: the splash is hidden, the main window, its menus, toolbar, drawing surfaces and
''' settings combos are filled, and the job named by StartJob is open again.
''' </summary>
Public Class StartTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub SubMainShowsTheMainWindowAndReopensTheLastJob()
        Ui(Sub()
               Assert.False(formSplash.Visible)
               Assert.True(formGPSMain.Visible)
               Assert.True(formGPSMain.fOverview.Visible)
               Assert.Equal(5, formGPSMain.ToolBar1.Buttons.Count)
               Assert.Equal("File", formGPSMain.MainMenu1.MenuItems(0).Text)
               Dim w, h As Integer
               formGPSMain.Game1.DrawGetDimensions(w, h)
               Assert.Equal({240, 268}, {w, h})
               Assert.Contains(sprX, formGPSMain.Game1.Sprites.Cast(Of DaltaDex.ASprite.Sprite))
               Assert.Equal(50, formViewSats.Game1.Sprites.Count)
               Assert.NotNull(formGPS.objParser)
               Assert.Equal(64, formSettings.Combo1.Items.Count)
               Assert.Equal("UTM Zone 12", formSettings.Combo1.Text)
               Assert.Equal("UTM Zone 12", formSettings.Combo2.Text)
               Assert.True(JobIsOpen)
               Assert.Equal(StartJob, JobFileName)
               Assert.Equal("Start.ppq", formGPSMain.LJobName.Text)
               Assert.Equal(2, AutoPointNum)
               Assert.Equal({"TREE", "FENCE", "ROCK", "WELL"}, formGPSMain.cmbText.Items.Cast(Of String))
           End Sub)
        ' Errors is checked outside Ui, after every window check has passed, so any error recorded
        ' during startup fails the test even when the windows look right.
        Assert.Empty(Errors)
    End Sub
End Class
