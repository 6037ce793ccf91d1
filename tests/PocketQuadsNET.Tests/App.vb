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
    ''' dialog the text typed into its last text box, then its OK, Open or Save button (Cancel when
    ''' there is none). Returns the text each dialog showed.
    ''' </summary>
    Function Run(ByVal action As Action, ParamArray answers() As String) As List(Of String)
        Return Drive(action, 0, answers)
    End Function

    ''' <summary>Answers the dialogs the program opens by itself, from a timer, as Run does.</summary>
    Function Await(ParamArray answers() As String) As List(Of String)
        Return Drive(Sub()
                     End Sub, answers.Length, answers)
    End Function

    Private Function Drive(ByVal action As Action, ByVal iDialogs As Integer, ByVal answers() As String) As List(Of String)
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
                 Dim btn As Button = Nothing
                 If Not bDone OrElse shown.Count < iDialogs Then
                     Ui(Sub()
                            Dim dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                            If dlg Is Nothing Then Return
                            answered.Add(dlg)
                            Dim sText As Object = dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(dlg)
                            shown.Add(If(sText, dlg.Text).ToString)
                            btn = Answer(dlg, If(shown.Count <= answers.Length, answers(shown.Count - 1), Nothing), sText IsNot Nothing)
                        End Sub)
                 End If
                 ' The click may open another dialog, so it is not waited for.
                 If btn IsNot Nothing Then formSplash.BeginInvoke(New Action(AddressOf btn.PerformClick))
                 Return bDone AndAlso shown.Count >= iDialogs
             End Function, 120)
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
        Return shown
    End Function

    ''' <summary>Types the answer into the dialog and returns the button to click.</summary>
    Private Function Answer(ByVal dlg As Form, ByVal sAnswer As String, ByVal bMessageBox As Boolean) As Button
        Dim ctls As New List(Of Control)
        Dim all As Action(Of Control) = Sub(c)
                                            ctls.Add(c)
                                            For Each ch As Control In c.Controls
                                                all(ch)
                                            Next
                                        End Sub
        all(dlg)
        Dim buttons = ctls.OfType(Of Button)
        If bMessageBox Then Return buttons.First(Function(b) sAnswer Is Nothing OrElse b.Text = sAnswer)
        If sAnswer IsNot Nothing Then
            Dim box As Control = ctls.LastOrDefault(Function(c) TypeOf c Is TextBox OrElse c.GetType Is GetType(ComboBox))
            If box IsNot Nothing Then box.Text = sAnswer
        End If
        Return buttons.First(Function(b) If(sAnswer Is Nothing, b.Text = "Cancel", {"OK", "Open", "Save"}.Contains(b.Text)))
    End Function

    ''' <summary>A tap on a control: the stylus goes down and comes up at one spot.</summary>
    Sub Tap(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        Mouse(ctl, x, y, "Down", "Up")
    End Sub

    ''' <summary>Raises a control's mouse events, such as "Down", "Move" and "Up", at one spot.</summary>
    Sub Mouse(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal ParamArray sEvents() As String)
        For Each sEvent As String In sEvents
            GetType(Control).GetMethod("OnMouse" & sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        Next
    End Sub

    ''' <summary>A click on a control, which also ticks or clears a check box.</summary>
    Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>The pointer moves over a control with no button held, as its window receives it.</summary>
    Sub Hover(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        WndProc(ctl, Message.Create(ctl.Handle, &H200, IntPtr.Zero, New IntPtr(y << 16 Or x)))
    End Sub

    ''' <summary>
    ''' A key pressed on the main window, as the message loop hands it on: to the key processing
    ''' of the control that has the focus, then to that control if it is left over.
    ''' </summary>
    Sub Key(ByVal k As Keys)
        Run(Sub()
                Dim ctl As Control = If(formGPSMain.ActiveControl, formGPSMain)
                Dim m As Message = Message.Create(ctl.Handle, &H100, New IntPtr(k), IntPtr.Zero)
                If ctl.PreProcessControlMessage(m) <> PreProcessControlState.MessageProcessed Then WndProc(ctl, m)
            End Sub)
    End Sub

    ''' <summary>A window message handed to a control's window procedure.</summary>
    Sub WndProc(ByVal ctl As Control, ByVal m As Message)
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {m})
    End Sub

    ''' <summary>The map's scroll offsets.</summary>
    Function Offsets() As Integer()
        Return Ui(Function()
                      Dim x, y As Integer
                      formGPSMain.Game1.DrawBackgroundScrollGetOffsets(x, y)
                      Return {x, y}
                  End Function)
    End Function

    ''' <summary>A new, empty job, made with File > New File.</summary>
    Function NewJob(ByVal sName As String) As String
        Dim sFile As String = IO.Path.Combine(Folder, sName & ".ppq")
        Run(Sub() formGPSMain.MenuItem3.PerformClick(), sFile)
        Return sFile
    End Function

    ''' <summary>A pixel of the map's background image, where points, lines and text are drawn.</summary>
    Function MapPixel(ByVal x As Integer, ByVal y As Integer) As Integer
        Return Ui(Function()
                      Dim bmp = CType(GetType(DaltaDex.ASprite.GameWindow).GetField("m_bmBackground", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(formGPSMain.Game1), Bitmap)
                      Return bmp.GetPixel(x, y).ToArgb
                  End Function)
    End Function

    ''' <summary>A new job with the quad O45111E5 loaded by File > Load Quad Sheet.</summary>
    Function NewJobOnQuad(ByVal sName As String) As String
        Dim sJob As String = NewJob(sName)
        Run(Sub() formGPSMain.MenuItem2.PerformClick(), MakeQuad())
        Return sJob
    End Function

    ''' <summary>Points of jobs.md's made-up data set, in the .asc format File > Import Points reads.</summary>
    Function MakeAsc(ByVal sName As String, ByVal ParamArray sLines() As String) As String
        Dim sFile As String = IO.Path.Combine(Folder, sName & ".asc")
        IO.File.WriteAllLines(sFile, sLines)
        Return sFile
    End Function

    ''' <summary>Taps the overview grid's cell of a slice, which loads that slice.</summary>
    Sub TapOverview(ByVal iSlice As Integer)
        Run(Sub() Tap(formGPSMain.fOverview, ((iSlice - 1) Mod ImageCols) * StepCol + StepCol \ 2, ((iSlice - 1) \ ImageCols) * StepRow + StepRow \ 2))
    End Sub

    ''' <summary>A click on a toolbar button, which also pushes or releases a toggle button.</summary>
    Sub ToolbarClick(ByVal btn As ToolBarButton)
        Run(Sub()
                btn.Pushed = Not btn.Pushed
                GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(formGPSMain.ToolBar1, {New ToolBarButtonClickEventArgs(btn)})
            End Sub)
    End Sub

    ''' <summary>GPS > GPS Data Test, playing back \My Documents\GPSTest.txt over the quad O45111E5.</summary>
    Sub StartPlayback(ByVal ParamArray sLines() As String)
        MakeQuad()
        IO.File.WriteAllLines("/My Documents/GPSTest.txt", sLines)
        Run(Sub() formGPSMain.MenuItem29.PerformClick(), "Yes")
    End Sub

    ''' <summary>Once the DMS keypad shows, types the digits on it and presses Go.</summary>
    Sub Keypad(ByVal sDigits As String)
        Wait(Function() Ui(Function() formUtilities.fDMSEntry.Visible))
        Run(Sub()
                For Each c As Char In sDigits
                    CType(GetType(frmUtilities).GetProperty("t" & c, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(formUtilities), Button).PerformClick()
                Next
                formUtilities.cDMSGo.PerformClick()
            End Sub)
    End Sub
End Module

''' <summary>Runs StartTests first, while the program is as it started, and ExitTests last, since File > Exit ends it.</summary>
Public Class StartFirstExitLast
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) If(c.DisplayName.EndsWith(".StartTests"), 0, If(c.DisplayName.EndsWith(".ExitTests"), 2, 1)))
    End Function
End Class

''' <summary>What the program left in its files.</summary>
Module JobData
    ''' <summary>The rows a query finds in a job file, each as column name and value.</summary>
    Function Rows(ByVal sJob As String, ByVal sSql As String) As List(Of Dictionary(Of String, Object))
        Dim lst As New List(Of Dictionary(Of String, Object))
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & sJob)
            cn.Open()
            Using rd = New Mono.Data.Sqlite.SqliteCommand(sSql, cn).ExecuteReader()
                While rd.Read()
                    lst.Add(Enumerable.Range(0, rd.FieldCount).ToDictionary(Function(i) rd.GetName(i), Function(i) rd.GetValue(i)))
                End While
            End Using
        End Using
        Return lst
    End Function

    ''' <summary>
    ''' The quad O45111E5 in QuadPath (Defaults.txt): a 2 by 2 mosaic of 505 by 700 pixel tiles,
    ''' 10 m pixels from E 451000, N 5052600, each tile a plain colour of its own.
    ''' </summary>
    Function MakeQuad() As String
        Dim sDir As String = "/My Documents/Quads/O45111E5"
        IO.Directory.CreateDirectory(sDir)
        IO.File.WriteAllText("/My Documents/Quads/O45111E5.pcq", "Datum=NAD83" & vbLf & "UTM_Zone=12" & vbLf & "cols=2" & vbLf & "rows=2" & vbLf & String.Concat(Enumerable.Repeat("505,700" & vbLf, 4)))
        IO.File.WriteAllText(sDir & "/O45111E5.tfw", "10" & vbLf & "0" & vbLf & "0" & vbLf & "-10" & vbLf & "451000" & vbLf & "5052600" & vbLf)
        For i As Integer = 1 To 4
            Using bmp As New Bitmap(505, 700)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(TileColor(i))
                End Using
                bmp.Save(sDir & "/O45111E5_" & i & ".png", Imaging.ImageFormat.Png)
            End Using
        Next
        Return "/My Documents/Quads/O45111E5.pcq"
    End Function

    Function TileColor(ByVal i As Integer) As Color
        Return {Color.LightYellow, Color.LightBlue, Color.LightGreen, Color.LightPink}(i - 1)
    End Function
End Module
