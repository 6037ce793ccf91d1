Imports InTheHand.Data

Module modDefaults
    ''' <summary>
    ''' Called at start-up. A line matches a key if the key appears anywhere in it, in any case.
    ''' Each key that is absent or empty falls back to the value set below. FileMode.Open throws
    ''' when Defaults.txt is missing.
    ''' </summary>
    Public Sub LoadDefaults()
        Dim i As Integer
        Dim TestString As String
        Dim iCount As Integer
        Dim Units As String
        Dim col As Integer
        Dim sR As System.IO.StreamReader
        Dim fs As System.IO.FileStream
        Dim DefStr() As String
        Dim DefResult() As String
        'this sub is called when the program starts in the Form Load routine
        'this is no user interface on this screen other than the file defaults.txt
        'which can be edited outside of PQCal

        ReDim DefStr(20)
        ReDim DefResult(20)

        fs = New System.IO.FileStream(MyPath & "\Defaults.txt", System.IO.FileMode.Open)
        sR = New System.IO.StreamReader(fs)

        'fill the defaults array
        i = 1
        ' col is the number of keys in use. Index 0 of DefStr and DefResult is unused. A new key
        ' needs its own DefStr entry and a larger col, and must stay within the 20 slots.
        col = 9
        DefStr(1) = "quadpath="
        DefStr(2) = "units="
        DefStr(3) = "jobzone="
        DefStr(4) = "refreshrate="
        DefStr(5) = "gpsindicatorrate="
        DefStr(6) = "comport="
        DefStr(7) = "baudrate="
        DefStr(8) = "filepath="
        DefStr(9) = "defaultquad="
        For i = 1 To col
            DefResult(i) = ""
        Next i

        i = 1
        Do While sR.Peek >= 0
            TestString = sR.ReadLine
            ' When a key appears on several lines, the last line wins.
            For i = 1 To col
                If InStr(LCase(TestString), DefStr(i)) > 0 Then DefResult(i) = GetDefault(TestString, DefStr(i))
            Next i
            i = i + 1
        Loop

        sR.Close()

        'load the defaults array
        'QuadPath
        If StrComp(DefResult(1), "") = 0 Then
            QuadPath = "\My Documents\Quads\"
        Else
            QuadPath = DefResult(1)
        End If

        'Units
        If StrComp(DefResult(2), "") = 0 Then
            EngMet = 2
        Else
            ' ifoot maps to 1, metric to 2 and usfoot to 3. An unrecognised word leaves EngMet
            ' unchanged.
            Units = LCase$(DefResult(2))
            If StrComp(Units, "ifoot") = 0 Then
                EngMet = 1
                formGPS.cbMPH.Checked = True
            ElseIf StrComp(Units, "metric") = 0 Then
                EngMet = 2
                formGPS.cbMPH.Checked = False
            ElseIf StrComp(Units, "usfoot") = 0 Then
                EngMet = 3
                formGPS.cbMPH.Checked = True
            End If
        End If

        'Zone
        If StrComp(DefResult(3), "") = 0 Then
            MatchImageZone("nad83", "12")
            MatchJobZone("nad83", "12", "utm")
        Else
            ' jobzone takes the form "projection,zone". For example "utm,12" calls
            ' MatchJobZone("nad83", "12", "utm"). The image zone is always nad83 12.
            Units = LCase$(DefResult(3))
            iCount = InStr(Units, ",")
            If iCount = 0 Then
                MatchImageZone("nad83", "12")
                MatchJobZone("nad83", "12", "utm")
            Else
                MatchImageZone("nad83", "12")
                MatchJobZone("nad83", Right(Units, Len(Units) - iCount), Left(Units, iCount - 1))
            End If
        End If

        'Refresh Rate
        If StrComp(DefResult(4), "") = 0 Then
            formGPS.GPSTimer.Interval = 1000
        Else
            ' The value is in seconds and kept within 1 to 10. For example 3 gives a 3000 ms timer.
            i = CInt(DefResult(4))
            If i > 10 Then i = 10
            If i < 1 Then i = 1
            formGPS.GPSTimer.Interval = i * 1000
        End If

        'Refresh rate in lower left corner
        If StrComp(DefResult(5), "") = 0 Then
            UserTimer = 10
        Else
            UserTimer = CDbl(DefResult(5))
        End If

        'Port
        If StrComp(DefResult(6), "") = 0 Then
            formGPS.ddPort.SelectedIndex = 0
        Else
            Units = DefResult(6)
            If StrComp(LCase(Units), "auto") = 0 Then
                formGPS.ddPort.SelectedIndex = 0
            Else
                ' A numeric port is used directly as the list index.
                formGPS.ddPort.SelectedIndex = CInt(Units)
            End If
        End If

        'Baud Rate
        If StrComp(DefResult(7), "") = 0 Then
            formGPS.ddBaudRate.SelectedIndex = 0
        Else
            Units = DefResult(7)
            Dim slen As String
            slen = LCase(Units)
            ' The indices follow the order of the list, which has 19200 before 14400. An unknown
            ' rate leaves the current selection.
            If StrComp(slen, "auto") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 0
            ElseIf StrComp(slen, "4800") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 1
            ElseIf StrComp(slen, "9600") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 2
            ElseIf StrComp(slen, "19200") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 3
            ElseIf StrComp(slen, "14400") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 4
            ElseIf StrComp(slen, "38400") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 5
            ElseIf StrComp(slen, "57600") = 0 Then
                formGPS.ddBaudRate.SelectedIndex = 6
            End If
        End If

        'File Path
        If StrComp(DefResult(8), "") = 0 Then
            FilePath = "\My Documents\"
        Else
            FilePath = DefResult(8)
        End If

        'Default Quad
        If StrComp(DefResult(9), "") = 0 Then
            DefaultQuad = ""
        Else
            ' DefaultQuad is stored as a full path, so QuadPath must end with a separator, as the
            ' built-in fallback does.
            DefaultQuad = CStr(QuadPath & DefResult(9))
        End If

    End Sub

    ''' <summary>
    ''' Returns the text after the key, keeping its original case. It drops Len(sSearch) characters
    ''' from the front wherever the key was found, so the key must start the line. For example
    ''' "Units=Metric" gives "Metric".
    ''' </summary>
    Public Function GetDefault(ByVal TextIn As String, ByVal sSearch As String) As String
        Dim rLen As Integer 'length of string to return
        Dim Loc As Integer
        Dim OutStr As String

        Loc = InStr(LCase$(TextIn), sSearch) 'get location in original text string
        OutStr = ""
        If Loc > 0 Then
            If Len(TextIn) = Len(sSearch) Then
                rLen = 0
                OutStr = ""
            Else
                rLen = Len(TextIn) - Len(sSearch)
                Dim st As String
                st = Right(TextIn, Len(TextIn) - Len(sSearch))
                OutStr = st
            End If
        End If
        GetDefault = OutStr
    End Function

    ''' <summary>
    ''' Appends a new Defaults row and never updates an old one. Does nothing unless a job is open.
    ''' </summary>
    Public Sub StoreDefaults()
        Dim rs As New Adoce.Recordset
        Dim en As New Adoce.AdoceEngine
        If Not JobIsOpen Then Exit Sub
        'writes the units and zone into the Defaults table and the Job
        'not used anymore for applying different zones to different images
        WaitCursor(True)
        rs.Open("SELECT * From Defaults", dbCN, 3, 1) 'adLockOptimistic, adCmdText
        rs.AddNew()
        rs.Fields("MyIndex").Value = rs.Count + 1
        rs.Fields("Units").Value = EngMet
        rs.Fields("Zone").Value = formSettings.Combo2.SelectedIndex
        rs.Update()
        en.Flush()
        rs.Close()
        rs.Dispose()
        rs = Nothing
        WaitCursor(False)
    End Sub

    Public Sub ReadJobDefaults()
        'reads the defaults table in the Job - not currently used, since they are read once
        'when the job is first opened by reading the Info file (modJob.vb)
        Dim rs As New Adoce.Recordset
        'reads the defaults table in the current Job
        MySQL = "SELECT * From Defaults ORDER BY MyIndex"
        rs.Open(MySQL, dbCN, 3, 1) 'adLockOptimistic, adCmdText
        If rs.Count > 0 Then
            ' The last row in MyIndex order is the one most recently appended by StoreDefaults.
            rs.MoveLast()
            EngMet = CInt(rs.Fields("Units").Value)
            formSettings.Combo2.SelectedIndex = rs.Fields("Zone").Value
        End If
        rs.Close()
        rs.Dispose()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Fills cmbText from Codes.txt, skipping blank lines, and selects the first code. The file is
    ''' opened before On Error Resume Next, so a missing file raises an error to the caller.
    ''' </summary>
    Public Sub LoadCodes()
        Dim ln As String
        Dim fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        fs = New System.IO.FileStream(MyPath & "\Codes.txt", System.IO.FileMode.Open)
        sr = New System.IO.StreamReader(fs)
        On Error Resume Next
        WaitCursor(True)
        formGPSMain.cmbText.Items.Clear()
        Do While sr.Peek >= 0
            ln = sr.ReadLine()
            If StrComp(ln, "") <> 0 Then formGPSMain.cmbText.Items.Add(ln)
        Loop
        WaitCursor(False)
        sr.Close()
        If formGPSMain.cmbText.Items.Count > 0 Then formGPSMain.cmbText.SelectedIndex = 0
        On Error GoTo 0
    End Sub

End Module
