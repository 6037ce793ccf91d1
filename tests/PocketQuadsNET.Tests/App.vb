Imports Xunit.Abstractions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCollectionOrderer("PocketQuadsNET.Tests.StartFirstExitLast", "PocketQuadsNET.Tests")>

''' <summary>
''' Runs the program once for all tests, from its Sub Main, on a UI thread of its own, and drives it
''' there the way a user does: menu clicks, taps and keys, with every modal dialog answered.
''' </summary>
Module App
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "pq-tests-" & Process.GetCurrentProcess.Id)
    Public StartJob As String
    Public ReadOnly Errors As New List(Of Exception)
    Private m_Thread As Threading.Thread

    ''' <summary>The last job is set in the registry first, so the start reopens it.</summary>
    Sub Start()
        If m_Thread IsNot Nothing Then Return
        IO.Directory.CreateDirectory(Folder)
        StartJob = IO.Path.Combine(Folder, "Start.ppq")
        IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(App).Assembly.Location), "data", "Start.ppq"), StartJob)
        Dim reg As New RegAccess
        reg.SetValue("Settings", "Job", StartJob)
        reg.SetValue("Settings", "AutoQuadLoad", "True")
        m_Thread = New Threading.Thread(Sub()
                                            AddHandler Application.ThreadException, Sub(s, e) Errors.Add(e.Exception)
                                            GenericSubs.Main()
                                        End Sub) With {.IsBackground = True}
        m_Thread.SetApartmentState(Threading.ApartmentState.STA)
        m_Thread.Start()
        Wait(Function() formSplash IsNot Nothing AndAlso formSplash.IsHandleCreated)
        Wait(Function() Ui(Function() formGPSMain IsNot Nothing AndAlso formGPSMain.Visible AndAlso Not formSplash.Visible))
    End Sub

    Function Running() As Boolean
        Return m_Thread.IsAlive
    End Function

    Sub Wait(ByVal bDone As Func(Of Boolean), Optional ByVal iSeconds As Integer = 30)
        Dim tEnd As Date = Now.AddSeconds(iSeconds)
        Do Until bDone()
            If Now > tEnd Then Throw New TimeoutException()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(formSplash.Invoke(f), T)
    End Function

    Sub Ui(ByVal a As Action)
        formSplash.Invoke(a)
    End Sub

    ''' <summary>
    ''' Runs a user's action on the UI thread. Each modal dialog it opens gets the next answer: a
    ''' message box the button of that text (the first button when there is none), any other
    ''' dialog the text typed into its first text box, then its OK, Open or Save button (Cancel when
    ''' there is none). Returns the text each dialog showed.
    ''' </summary>
    Function Run(ByVal action As Action, ParamArray answers() As String) As List(Of String)
        Dim shown As New List(Of String), answered As New HashSet(Of Form)
        Dim err As Exception = Nothing, bDone As Boolean
        formSplash.BeginInvoke(Sub()
                                   Try
                                       action()
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                                   bDone = True
                               End Sub)
        Wait(Function()
                 If Not bDone Then
                     Ui(Sub()
                            Dim dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso Not answered.Contains(f))
                            If dlg Is Nothing Then Return
                            answered.Add(dlg)
                            Dim sText As Object = dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(dlg)
                            shown.Add(If(sText, dlg.Text).ToString)
                            Answer(dlg, If(shown.Count <= answers.Length, answers(shown.Count - 1), Nothing), sText IsNot Nothing)
                        End Sub)
                 End If
                 Return bDone
             End Function, 120)
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
        Return shown
    End Function

    Private Sub Answer(ByVal dlg As Form, ByVal sAnswer As String, ByVal bMessageBox As Boolean)
        Dim ctls As New List(Of Control)
        Dim all As Action(Of Control) = Sub(c)
                                            ctls.Add(c)
                                            For Each ch As Control In c.Controls
                                                all(ch)
                                            Next
                                        End Sub
        all(dlg)
        Dim buttons = ctls.OfType(Of Button)
        If bMessageBox Then
            buttons.FirstOrDefault(Function(b) sAnswer Is Nothing OrElse b.Text = sAnswer).PerformClick()
            Return
        End If
        If sAnswer IsNot Nothing Then
            Dim box As Control = ctls.FirstOrDefault(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList))
            If box IsNot Nothing Then box.Text = sAnswer
        End If
        buttons.First(Function(b) If(sAnswer Is Nothing, b.Text = "Cancel", {"OK", "Open", "Save"}.Contains(b.Text))).PerformClick()
    End Sub

    ''' <summary>A tap on a control: the stylus goes down and comes up at one spot.</summary>
    Sub Tap(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        For Each sName As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
        Next
    End Sub

    ''' <summary>A new, empty job, made with File > New File.</summary>
    Function NewJob(ByVal sName As String) As String
        Dim sFile As String = IO.Path.Combine(Folder, sName & ".ppq")
        Run(Sub() formGPSMain.MenuItem3.PerformClick(), sFile)
        Return sFile
    End Function
End Module

''' <summary>Runs StartTests first, while the program is as it started, and ExitTests last, since File > Exit ends it.</summary>
Public Class StartFirstExitLast
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) If(c.DisplayName.EndsWith(".StartTests"), 0, If(c.DisplayName.EndsWith(".ExitTests"), 2, 1)))
    End Function
End Class
