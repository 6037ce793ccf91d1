' Shared helpers for the app. They cover message boxes, the wait cursor, number formatting,
' splitting packed colors, drawing on the Game1 surface, keystroke filtering, importing and
' exporting points, and startup and shutdown. Import reads a line, then ImportReadLine stores the
' comma positions in gCommaLoc, then the fields are cut out and parsed into the gKeep* globals,
' and only after that are ComputeQuad and StoreNewPoint called. The drawing helpers (SetFont,
' ShowCross, ShowDot) take their position, color and font from those same gKeep* globals, so
' callers must set them first. Main starts the message loop on the splash form, and EndMyApp tears
' the state down and exits.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports InTheHand.Data.Adoce
Module GenericSubs
    Public Declare Function LoadCursor Lib "Coredll" Alias "LoadCursorW" (ByVal hInstance As Long, ByVal lpcursorname As Long) As Long
    Public Declare Function SetCursor Lib "Coredll" Alias "SetCursor" (ByVal hCursor As Long) As Long
    Public Const IDC_WAIT As Integer = 32514
    ''' <summary>
    ''' Chooses the icon and buttons by AlarmIn: 1 shows information with OK, 2 shows an exclamation
    ''' with OK, 3 and 4 are the same icons with Yes/No. Any other value shows nothing and returns
    ''' 0, the Integer default. The value returned is the MsgBox result, so callers using 3 or 4
    ''' compare it with Yes or No.
    ''' </summary>
    Public Function ShowMessage(ByVal TextIn As String, ByVal AlarmIn As Integer) As Integer
        'Displays a message and returns the pressed key as a Integer of MsgBoxStyle

        If AlarmIn = 1 Then
            ShowMessage = MsgBox(TextIn, MsgBoxStyle.Information, "Pocket Quads.NET")
        ElseIf AlarmIn = 2 Then
            ShowMessage = MsgBox(TextIn, MsgBoxStyle.Exclamation, "Pocket Quads.NET")
        ElseIf AlarmIn = 3 Then
            ShowMessage = MsgBox(TextIn, MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Pocket Quads.NET")
        ElseIf AlarmIn = 4 Then
            ShowMessage = MsgBox(TextIn, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Pocket Quads.NET")
        End If

    End Function

    Public Function GetFileName() As String
        'This isn't used right now

        On Error Resume Next
        Err.Clear()
        On Error GoTo 0
        Exit Function
    End Function


    ''' <summary>
    ''' True sets the wait cursor and enables formGPSMain.tmrWaitCursor, so formGPSMain must exist
    ''' on that path. False only restores the default cursor and leaves the timer as it is. No
    ''' return value is assigned, so it always returns 0.
    ''' </summary>
    Public Function WaitCursor(ByVal bWait As Boolean) As Long
        If bWait = True Then    'WAIT
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            formGPSMain.tmrWaitCursor.Enabled = True
        ElseIf bWait = False Then    'DONT WAIT
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End If

    End Function

    ''' <summary>
    ''' Which picks the decimal places: 1 uses dfxLng, 2 uses fxLng, 0 gives a whole number, and a
    ''' negative value uses its magnitude. Positive values above 2 match no branch, so nothing is
    ''' assigned. The fifth FormatNumber argument, 0, turns off digit grouping, so no thousands
    ''' separators appear. Example: FIXStr(1234.5678, -2) gives "1234.57", which is how the export
    ''' passes its place count.
    ''' </summary>
    Public Function FIXStr(ByVal number As Double, ByVal Which As Integer) As String
        'If in Project Units, use project Precision
        'If in Sliced units, use GPS Precision
        'Returns a double as a string with requested precision
        If Which = 1 Then   'currently using Decimal precision for US Dollars as a test
            FIXStr = Trim(FormatNumber(number, dfxLng, , , 0))
        ElseIf Which = 2 Then           'Project Units
            FIXStr = Trim(FormatNumber(number, fxLng, , , 0))
        ElseIf Which < 0 Then		'Use absolute value of parameter
            FIXStr = Trim(FormatNumber(number, Math.Abs(Which), , , 0))
        ElseIf Which = 0 Then           'Whole Number
            FIXStr = Trim(FormatNumber(number, 0, , , 0))
        End If

    End Function


    ''' <summary>
    ''' Copies the font name, point size and the four style flags from the gKeep* globals onto
    ''' Game1. The globals must already hold the wanted values when this is called.
    ''' </summary>
    Public Sub SetFont()
        formGPSMain.Game1.DrawSetFontName(gKeepFont)
        formGPSMain.Game1.DrawSetFontSize(gKeepPoints)
        formGPSMain.Game1.DrawSetFontStyle(gKeepWeight, gKeepItalic, gKeepStrikeOut, gKeepUnderline)
    End Sub


    Public Function GetNewColor(ByVal ColorIn As Long) As Long
    End Function

    ''' <summary>
    ''' Unpacks a color stored as Red + Green*256 + Blue*65536 using floor division. Example: 660510
    ''' gives Blue = Int(660510/65536) = 10, Green = Int((660510-655360)/256) = 20, and Red =
    ''' 660510-(655360+5120) = 30. Callers must pass the ByRef outputs in Red, Green, Blue order to
    ''' get matching channels.
    ''' </summary>
    Public Sub ReverseRGB(ByVal Value As Long, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
        Dim dblBlue, dblGreen, dblRed As Long

        dblBlue = Int(Value / 65536)
        dblGreen = Int((Value - 65536 * dblBlue) / 256)
        dblRed = Value - (dblBlue * 65536 + dblGreen * 256)
        Red = dblRed
        Green = dblGreen
        Blue = dblBlue

    End Sub

    ''' <summary>
    ''' Draws a cross centred on the stored screen position plus its scroll offset: a horizontal and
    ''' a vertical stroke, each reaching 12 units either side, in the gKeepRed/Green/Blue color.
    ''' ShowDot draws the same shape at 5 units and width argument 1.
    ''' </summary>
    Public Sub ShowCross()
        With formGPSMain.Game1

            .DrawSetDrawColor(gKeepRed, gKeepGreen, gKeepBlue)
            .DrawLine(gKeepX + gKeepFromOffsetX - 12, gKeepY + gKeepFromOffsetY, gKeepX + gKeepFromOffsetX + 12, gKeepY + gKeepFromOffsetY, 4, True)
            .DrawLine(gKeepX + gKeepFromOffsetX, gKeepY + gKeepFromOffsetY - 12, gKeepX + gKeepFromOffsetX, gKeepY + gKeepFromOffsetY + 12, 4, True)
        End With
    End Sub



    ''' <summary>
    ''' Reads the file line by line. Lines without commas and the export header line are skipped.
    ''' Every other line is split into name, north, east, elevation and code, the values are loaded
    ''' into the gKeep* globals, and the point is stored. The AdoceEngine is used only for the final
    ''' Flush. CurrentQuad and ImageIndex are saved first and put back at the end, because each
    ''' point forces ImageIndex to 0 before ComputeQuad runs.
    ''' </summary>
    Public Sub ImportPoints(ByVal ImportPtsFileName As String)
        'Imports a name,north,east,elevation,code file created by other programs

        Dim dbEngine As AdoceEngine
        Dim start1, start2 As Date
        Dim NumLines As Long
        Dim iPtr As Integer
        Dim NPts As Long
        Dim NVal, EVal, ZVal As Double
        Dim str, sNorth, sName, sEast, FC, sElev As String
        Dim dbText As String
        Dim j As Long
        Dim iKeepIndex As Integer
        Dim sKeepQuad As String


        ' FileMode.Open requires an existing file; a missing path throws here, before the cursor
        ' or any global has been changed.
        Dim srImport As New StreamReader(New FileStream(ImportPtsFileName, FileMode.Open))

        dbEngine = New AdoceEngine

        WaitCursor(True)

        start1 = Now

        gCommit = False

        NPts = 0
        j = 0
        NumLines = 0

        ' formSettings must be loaded, because its Combo2 index is applied before any point is
        ' processed.
        SPC_Select(formSettings.Combo2.SelectedIndex)

        sKeepQuad = CurrentQuad
        iKeepIndex = ImageIndex

        gKeepFont = "Tahoma"
        ' The point size comes from the text of the selected cmbSize item. With no selection, or
        ' non-numeric text, this line throws before any point is read.
        gKeepPoints = CInt(formGPSMain.cmbSize.GetItemText(formGPSMain.cmbSize.Items(formGPSMain.cmbSize.SelectedIndex)))
        gKeepItalic = True
        gKeepUnderline = False
        gKeepStrikeOut = False
        gKeepWeight = True

        ' Peek returns -1 at end of stream, so the loop runs once per remaining line, including
        ' header and blank lines. NPts counts every line, but j counts only the points stored.
        Do While srImport.Peek >= 0
            NPts = NPts + 1

            str = srImport.ReadLine

            'This procedure will set the global variable gCommaLoc for up to 4 commas found in the soure string
            iPtr = ImportReadLine(str)

            ' ImportReadLine returned 0, meaning a header or a line with no commas, so the line is
            ' ignored and not counted in the report.
            If iPtr > 0 Then
                Select Case iPtr
                    Case 1
                        ' Left keeps the first comma as part of the name; dbText strips it later.
                        ' Example: "P1,100.5" has its comma at 3, so sName is "P1," and sNorth is
                        ' Right(str, 8-3) = "100.5".
                        sName = Microsoft.VisualBasic.Left(str, gCommaLoc(1))
                        ' A trailing comma leaves an empty northing, which gets the -9999
                        ' placeholder directly.
                        If gCommaLoc(1) = Len(str) Then
                            sNorth = "-9999"
                        Else
                            sNorth = Microsoft.VisualBasic.Right(str, Len(str) - gCommaLoc(1))

                        End If
                        sEast = "-9999"
                        sElev = "-999"
                        FC = ""
                    Case 2
                        sName = Microsoft.VisualBasic.Left(str, gCommaLoc(1))
                        ' Mid takes the text strictly between two commas. Example:
                        ' "P1,100,200,5,TREE" has commas at 3, 7, 11 and 13, so north is
                        ' Mid(str,4,3) = "100", east is Mid(str,8,3) = "200", and elevation is
                        ' Mid(str,12,1) = "5".
                        sNorth = Mid(str, gCommaLoc(1) + 1, gCommaLoc(2) - gCommaLoc(1) - 1)
                        If gCommaLoc(2) = Len(str) Then
                            sEast = "-9999"
                        Else
                            sEast = Microsoft.VisualBasic.Right(str, Len(str) - gCommaLoc(2))

                        End If
                        sElev = "-999"
                        FC = ""

                    Case 3
                        sName = Microsoft.VisualBasic.Left(str, gCommaLoc(1))
                        sNorth = Mid(str, gCommaLoc(1) + 1, gCommaLoc(2) - gCommaLoc(1) - 1)
                        sEast = Mid(str, gCommaLoc(2) + 1, gCommaLoc(3) - gCommaLoc(2) - 1)
                        If gCommaLoc(3) = Len(str) Then
                            sElev = "-999"
                        Else
                            sElev = Microsoft.VisualBasic.Right(str, Len(str) - gCommaLoc(3))

                        End If
                        FC = ""
                    ' With four commas, everything after the fourth one becomes the code field,
                    ' including any further commas. In the example above, FC is Right(str, 17-13)
                    ' = "TREE".
                    Case 4
                        sName = Microsoft.VisualBasic.Left(str, gCommaLoc(1))
                        sNorth = Mid(str, gCommaLoc(1) + 1, gCommaLoc(2) - gCommaLoc(1) - 1)
                        sEast = Mid(str, gCommaLoc(2) + 1, gCommaLoc(3) - gCommaLoc(2) - 1)
                        sElev = Mid(str, gCommaLoc(3) + 1, gCommaLoc(4) - gCommaLoc(3) - 1)
                        If gCommaLoc(4) = Len(str) Then
                            FC = String.Empty
                        Else
                            FC = Microsoft.VisualBasic.Right(str, Len(str) - gCommaLoc(4))
                        End If
                End Select

                ' Non-numeric or missing values become -9999 for north and east and -999 for
                ' elevation.
                dbText = Replace(sName, ",", "")

                ' IsNumeric screens each field first, so empty text such as the north in "P1,,200"
                ' falls to the placeholder instead of making CDbl throw.
                If IsNumeric(sNorth) Then
                    NVal = CDbl(sNorth)
                Else
                    NVal = -9999
                End If

                If IsNumeric(sEast) Then
                    EVal = CDbl(sEast)
                Else
                    EVal = -9999
                End If

                If IsNumeric(sElev) Then
                    ZVal = CDbl(sElev)
                Else
                    ZVal = -999
                End If

                ' These globals are the whole description of the point; ComputeQuad and
                ' StoreNewPoint are called with no arguments. The screen position, offsets, click
                ' position and lat/long are zeroed on every line, so nothing from an earlier point
                ' or screen tap carries into this one.
                gKeepText = dbText & "[Waypoint]"
                gKeepN = NVal
                gKeepE = EVal
                gKeepZ = ZVal
                gKeepFC = FC
                gKeepX = 0
                gKeepY = 0
                gKeepFromOffsetX = 0
                gKeepFromOffsetY = 0

                ' The layer is the item selected in formLayers' import combo when that form
                ' exists, otherwise "0". If the form exists with nothing selected, Items(-1)
                ' throws.
                If formLayers IsNot Nothing Then
                    gKeepLayer = formLayers.cmbImportLayer.GetItemText(formLayers.cmbImportLayer.Items(formLayers.cmbImportLayer.SelectedIndex))
                Else
                    gKeepLayer = "0"
                End If
                gLat = 0
                gLong = 0
                gKeepClickN = 0
                gKeepClickE = 0

                ImageIndex = 0
                SkipQuadCheck = 4

                ComputeQuad()

                StoreNewPoint()
                j = j + 1
            End If

        Loop

        ' The reader is closed only after the last line. The saved quad and image index are
        ' restored next, before the engine flush.
        srImport.Close()

        'Added for ver2.2.2.0 (south africa)
        CurrentQuad = sKeepQuad
        ImageIndex = iKeepIndex

        ' The engine is flushed once, after all points are stored, rather than after each one.
        dbEngine.Flush()


        WaitCursor(False)
        start2 = Now

        ' DateDiff counts whole seconds, so an import that takes under a second reports 0.
        ShowMessage("Import Report" & ControlChars.CrLf & j & " stored." & ControlChars.CrLf & DateDiff(DateInterval.Second, start1, start2) & " seconds to import.", 1)

    End Sub

    ''' <summary>
    ''' The header check lowercases the line first, so the phrase matches in any case. gCommaLoc
    ''' entries beyond the returned count keep whatever an earlier line left in them, so callers
    ''' must read only up to the count.
    ''' </summary>
    Public Function ImportReadLine(ByVal TextIn As String) As Integer
        'Importing points involves locating up ot 4 commas.
        'As each comma is found, its location is stored in the public array gCommaLoc

        'returned function = 0 if no comma (or a "text file created from" header line)
        'otherwise returned function = number of commas found

        Dim ThisChar As String
        Dim CodeLen As Integer
        Dim QuadLen As Integer
        Dim ColCount As Integer

        If InStr(LCase(TextIn), "text file created from") > 0 Then
            Return 0
        Else
            'DO NOT strip all commas due to code/att pairs could have commas!!!!

            CodeLen = InStr(TextIn, ",")

            ' A line with no comma is rejected before the character scan, so gCommaLoc is left
            ' unchanged.
            If CodeLen = 0 Then
                Return 0
            End If


            ColCount = 0

            ' Commas are recorded with 1-based positions up to the fourth, so commas in the last
            ' field stay in it.
            For QuadLen = 1 To Len(TextIn)
                ThisChar = Mid(TextIn, QuadLen, 1)
                If StrComp(ThisChar, ",") = 0 Then
                    ColCount = ColCount + 1
                    gCommaLoc(ColCount) = QuadLen
                    If ColCount = 4 Then Exit For
                End If

            Next QuadLen

            Return ColCount

        End If

    End Function


    Public Function GetImportName() As String
        On Error Resume Next
        Err.Clear()

        Dim ImportPtsFileName As String = ""

        GetImportName = ImportPtsFileName

        On Error GoTo 0
    End Function

    Public Function GetExportFileName() As String

        'exports work EXACTLY the same way except that
        'they act on all points within or outside a boundary

        On Error Resume Next
        Err.Clear()

        GetExportFileName = ""

        On Error GoTo 0
    End Function

    ''' <summary>
    ''' The returned key code is the character to keep; a rejected key returns False, which converts
    ''' to 0. Return and Escape pass in every mode. Keys.D0 to Keys.D9 and Keys.Back have the same
    ''' values as the character codes for '0' to '9' and Backspace, which is why they can be
    ''' compared with KeyAscii.
    ''' </summary>
    Public Function CheckKeystroke(ByVal KeyAscii As Integer, ByVal check As Integer) As Integer
        'Character codes: 46 = "." 45 = "-" 44 = "," 35 = "#" 58 = ":" 42 = "*" 43 = "+" 59 = ";"

        If KeyAscii = System.Windows.Forms.Keys.Return Then
            'allow carriage return
            CheckKeystroke = KeyAscii
            Exit Function
        ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
            CheckKeystroke = KeyAscii
            Exit Function
        End If

        ' Each case accepts digits and Backspace plus its own extra characters. Case 0 adds '.'
        ' and '-'. Case 1 adds '-'. Case 2 adds '.', '-' and '#'. Case 3 adds '.' and ','. Case 4
        ' adds '.', ',', ':', '*', '+', ';' and '-'. Any check value not listed accepts every key.
        Select Case check
            Case 0  'integer
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> 46) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 45) Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case 1  'int or int with comma
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 45) Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case 2  'int with dash or # (delimited ints)
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 46) And (KeyAscii <> 45) And KeyAscii <> 35 Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case 3  'Measurement or Grid coord.  No minus sign
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 46) And (KeyAscii <> 44) Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case 4  'Measurement or Grid coord or DMS w/ delim or DMS w/ symbols
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 46) And (KeyAscii <> 44) And (KeyAscii <> 58) And (KeyAscii <> 42) And (KeyAscii <> 43) And (KeyAscii <> 59) And (KeyAscii <> 45) Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case 5  'DMS
                ' In cases 5, 6, 11 and 12, '*' is rewritten to '.' before the test, so it passes
                ' and the caller receives '.'. Case 10 instead accepts '*' unchanged.
                If KeyAscii = 42 Then     '*
                    KeyAscii = 46
                End If

                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And KeyAscii <> System.Windows.Forms.Keys.Back And (KeyAscii <> 46) And (KeyAscii <> 45) Then
                    CheckKeystroke = False
                    Exit Function
                End If

            Case 6  'DMS without dash
                If KeyAscii = 42 Then     '*
                    KeyAscii = 46
                End If

                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> 46) And (KeyAscii <> System.Windows.Forms.Keys.Back) Then
                    CheckKeystroke = False
                    Exit Function
                End If

            ' Case 7 accepts digits, '-' and Backspace only; '.' is rejected.
            Case 7  'Latitude without dash
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> 45) And (KeyAscii <> System.Windows.Forms.Keys.Back) Then
                    CheckKeystroke = False
                    Exit Function
                End If

            ' Cases 8 and 9 accept the digits and '.', '-' and Backspace, plus the letters in
            ' either case: y/Y and n/N (121, 89, 110, 78) for case 8, and l/L and r/R (108, 76,
            ' 114, 82) for case 9.
            Case 8  '(a)switch for Y/N
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> 46) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 45) And (KeyAscii <> 121) And (KeyAscii <> 89) And (KeyAscii <> 110) And (KeyAscii <> 78) Then
                    CheckKeystroke = False
                    Exit Function
                End If

            Case 9  '(a) switch for l/r
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> 46) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 45) And (KeyAscii <> 108) And (KeyAscii <> 76) And (KeyAscii <> 114) And (KeyAscii <> 82) Then
                    CheckKeystroke = False
                    Exit Function
                End If

            Case 10 'DMS without dash w/ star no dash
                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 46) And (KeyAscii <> 45) And (KeyAscii <> 42) Then     '*
                    CheckKeystroke = False
                    Exit Function
                End If

            Case 11 'measurement no dash
                If KeyAscii = 42 Then     '*
                    KeyAscii = 46
                End If

                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 46) Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case 12 'north/east (no comma)
                If KeyAscii = 42 Then     '*
                    KeyAscii = 46
                End If

                If ((KeyAscii < System.Windows.Forms.Keys.D0) Or (KeyAscii > System.Windows.Forms.Keys.D9)) And (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 46) And (KeyAscii <> 45) Then
                    CheckKeystroke = False
                    Exit Function
                End If
            Case Else
        End Select

        CheckKeystroke = KeyAscii


    End Function

    Public Sub SetLineColor()
        Dim red, green, blue As Integer
        Dim somevalue As Long

        ReverseRGB(somevalue, blue, green, red)

    End Sub

    Public Sub SetTextColor()
        Dim red, green, blue As Integer

        ReverseRGB(gKeepTextColor, blue, green, red)

    End Sub


    ''' <summary>
    ''' Builds an 8-character code and shows it to the user with the Promotion text, then sets
    ''' gRandomSN. Randomize seeds the generator from the timer, so each run gives a different code.
    ''' </summary>
    Public Function MakeRandomSN() As String
        Dim sGuid As StringBuilder = New StringBuilder(255)
        Dim iRandom As Integer
        Dim k As Integer
        Dim ReturnValue As Integer

        Randomize()
        k = 1
        Do
            ' Rnd is in [0,1), so 59*Rnd()+32 lies in [32,91) and Int gives 32 to 90. Only '1' to
            ' '9' (49 to 57) and 'A' to 'Z' except 'O' (79) are kept, so '0' and 'O' never appear.
            ' Rejected draws go back through Continue Do without advancing k.
            iRandom = Int(59 * Rnd() + 32)
            If iRandom >= 49 And iRandom <= 57 Then
            ElseIf iRandom >= 65 And iRandom <= 90 And iRandom <> 79 Then
            Else
                Continue Do
            End If

            sGuid.Append(Chr(iRandom))
            k = k + 1
            ' k starts at 1 and is incremented after each kept character, so the loop exits after
            ' exactly 8 characters.
            If k > 8 Then
                Exit Do
            End If

        Loop

        MakeRandomSN = sGuid.ToString

        ReturnValue = ShowMessage("Your Device Serial Number is:" & vbCrLf & MakeRandomSN & Promotion & vbCrLf & "or enter your Trial Key.", 2)

        gRandomSN = True

    End Function

    ''' <summary>
    ''' With On Error Resume Next, every step runs even if a form is already gone or a recordset was
    ''' never opened. Defaults are stored while the job is still open, GPS is halted, and the test
    ''' reader is closed before its FileStream. Within the second job block, bindings are removed
    ''' before the points form closes, and the recordsets close before their connection.
    ''' Application.Exit comes last.
    ''' </summary>
    Public Sub EndMyApp()

        'All code in this sub is not needed and should be commented out.
        'Only the object dispose of the Game object is required to avoid endless
        'errors if the form is closed before invalidating the form or closing the
        'Projection class within the form.

        On Error Resume Next

        formGPSMain.Game1.Dispose()

        If formEdit IsNot Nothing Then
            formEdit.Close()
            formEdit.Dispose()
            formEdit = Nothing
        End If

        If JobIsOpen Then
            StoreDefaults()
        End If

        If GPSOn Then
            HaltGPS()
        End If

        If GPSTest = True Then
            srGPSTest.Close()
            fsGPSTest.Close()
            srGPSTest = Nothing
            fsGPSTest = Nothing
        End If


        If JobIsOpen Then
            If formViewPoints IsNot Nothing Then
                RemoveBindings()
                formViewPoints.Close()
                formViewPoints.Dispose()
                formViewPoints = Nothing
            End If

            dbRSPoints.Close()
            dbRSPoints = Nothing
            dbRSLines.Close()
            dbRSLines = Nothing
            dbCN.Close()
            dbCN = Nothing

            JobIsOpen = False
        End If

        If formGPSMain IsNot Nothing Then
            formGPSMain.Close()
            formGPSMain.Dispose()
            formGPSMain = Nothing
        End If
        If formSplash IsNot Nothing Then
            formSplash.Close()
            formSplash.Dispose()
            formSplash = Nothing
        End If
        If formLayers IsNot Nothing Then
            formLayers.Close()
            formLayers.Dispose()
            formLayers = Nothing
        End If
        If formLineSettings IsNot Nothing Then
            formLineSettings.Close()
            formLineSettings.Dispose()
            formLineSettings = Nothing
        End If
        If formSettings IsNot Nothing Then
            formSettings.Close()
            formSettings.Dispose()
            formSettings = Nothing
        End If
        If formUtilities IsNot Nothing Then
            formUtilities.Close()
            formUtilities.Dispose()
            formUtilities = Nothing
        End If
        If formGPS IsNot Nothing Then
            ' The form's parser is disposed before the form itself is closed and disposed.
            If formGPS.objParser IsNot Nothing Then
                formGPS.objParser.Dispose()
            End If
            formGPS.Close()
            formGPS.Dispose()
            formGPS = Nothing
        End If


        Application.Exit()

    End Sub

    ''' <summary>
    ''' Application.Run blocks on the splash form as the main message loop, so the app runs until
    ''' that form closes or EndMyApp calls Application.Exit.
    ''' </summary>
    Public Sub Main()

        If formSplash Is Nothing Then
            formSplash = New frmSplash
        End If
        Application.Run(formSplash)

    End Sub

    ''' <summary>
    ''' Writes every non-deleted point as one delimited line, with an optional header block. North,
    ''' East, ClickN and ClickE are multiplied by the ScaleFactor text; Elev is not scaled. Example:
    ''' North 1000.12345 with scale 0.3048 and 3 decimal places becomes 304.83762756, written as
    ''' "304.838".
    ''' </summary>
    Public Sub ExportEntireASC(ByVal ExportFileName As String)
        Dim strTemp As String
        Dim strDelimeterIn As String
        Dim dScale As Double


        Dim dClickN As Double
        Dim dClickE As Double
        Dim answer As Double

        Select Case formGPSMain.cmbDelimiter.SelectedIndex
            Case 0
                strDelimeterIn = ","
            Case 1
                strDelimeterIn = ControlChars.Tab
            Case 2
                strDelimeterIn = " "
        End Select


        Dim NumPlaces As Integer

        ' Both values come straight from text boxes, so non-numeric text throws here, before the
        ' recordset is touched.
        NumPlaces = CInt(formGPSMain.DecimalPlaces.Text)
        dScale = CDbl(formGPSMain.ScaleFactor.Text)

        Dim TempX, TempY As Double
        Dim TempDMS, TempLat As String


        'get all points
        Dim RecordsetRecords As Long
        Dim TempAFX As Integer


        ' The shared points recordset is reopened with a Deleted = 0 filter. ReOpenPoints is
        ' called on both the empty path and after writing, so callers get the recordset back in
        ' its usual state.
        dbRSPoints.Close()
        Dim Query1 As String = "SELECT * From Points WHERE Points.Deleted = 0"
        dbRSPoints.Open(Query1, dbCN, LockType.Optimistic, CommandType.Text)
        If dbRSPoints.Count = 0 Then
            ReOpenPoints()
            Call ShowMessage("Nothing to export.", 1)
            Exit Sub
        Else
            Call WaitCursor(True)
            Dim sw1 As New StreamWriter(New FileStream(ExportFileName, FileMode.Create))

            'Header and headings
            If formGPSMain.ExportHeader.Checked Then
                strTemp = JobFileName & " exported from Dorsavan Pocket Quads " & Now
                sw1.WriteLine(strTemp)

                ' Str adds a leading space to positive numbers, which Trim removes.
                strTemp = Trim(Str(dbRSPoints.Count)) & " records."
                sw1.WriteLine(strTemp)

                strTemp = "Point" & strDelimeterIn & "North" & strDelimeterIn & "East" & strDelimeterIn & "Elev" & strDelimeterIn & "Zone" & strDelimeterIn & "Annotation" & strDelimeterIn & "Quad" & strDelimeterIn & "Slice" & strDelimeterIn & "Layer" & strDelimeterIn & "Code" & strDelimeterIn & "Attributes" & strDelimeterIn & "Click N" & strDelimeterIn & "Click E" & strDelimeterIn & "Units" & strDelimeterIn & "Latitude" & strDelimeterIn & "Longitude"
                sw1.WriteLine(strTemp)
            End If

            dbRSPoints.MoveFirst()

            RecordsetRecords = dbRSPoints.Count
            ' afxLng is held at 5 while the rows are written and put back after the loop.
            TempAFX = afxLng
            afxLng = 5
            ' Loop Until tests after the body, so the first row is always written. The Count check
            ' above makes sure there is a row to read.
            Do
                strTemp = Trim(Str(dbRSPoints.Fields("Point").Value))

                TempX = CDbl(dbRSPoints.Fields("North").Value)
                TempX = TempX * dScale
                strTemp = strTemp & strDelimeterIn & FIXStr(TempX, -NumPlaces)

                TempY = CDbl(dbRSPoints.Fields("East").Value)
                TempY = TempY * dScale
                strTemp = strTemp & strDelimeterIn & FIXStr(TempY, -NumPlaces)

                strTemp = strTemp & strDelimeterIn & FIXStr(CDbl(dbRSPoints.Fields("Elev").Value), -NumPlaces)

                strTemp = strTemp & strDelimeterIn & Trim(Str(dbRSPoints.Fields("Zone").Value))
                If IsDBNull(dbRSPoints.Fields("MyText").ToString) = False Then
                    strTemp = strTemp & strDelimeterIn & dbRSPoints.Fields("MyText").ToString
                Else
                    strTemp = strTemp & strDelimeterIn & " "
                End If

                If IsDBNull(dbRSPoints.Fields("Quad").ToString) = False Then
                    strTemp = strTemp & strDelimeterIn & dbRSPoints.Fields("Quad").ToString
                Else
                    strTemp = strTemp & strDelimeterIn & " "
                End If

                If IsDBNull(dbRSPoints.Fields("Slice").ToString) = False Then
                    strTemp = strTemp & strDelimeterIn & dbRSPoints.Fields("Slice").ToString
                Else
                    strTemp = strTemp & strDelimeterIn & " "
                End If

                If IsDBNull(dbRSPoints.Fields("Layer").ToString) = False Then
                    strTemp = strTemp & strDelimeterIn & dbRSPoints.Fields("Layer").ToString
                Else
                    strTemp = strTemp & strDelimeterIn & " "
                End If

                If IsDBNull(dbRSPoints.Fields("FCode").ToString) = False Then
                    strTemp = strTemp & strDelimeterIn & dbRSPoints.Fields("FCode").ToString
                Else
                    strTemp = strTemp & strDelimeterIn & " "
                End If

                If IsDBNull(dbRSPoints.Fields("Att").ToString) = False Then
                    strTemp = strTemp & strDelimeterIn & dbRSPoints.Fields("Att").ToString
                Else
                    strTemp = strTemp & strDelimeterIn & " "
                End If
                dClickN = CDbl(dbRSPoints.Fields("ClickN").Value)
                dClickN = dClickN * dScale
                strTemp = strTemp & strDelimeterIn & FIXStr(dClickN, -NumPlaces)

                dClickE = CDbl(dbRSPoints.Fields("ClickE").Value)
                dClickE = dClickE * dScale
                strTemp = strTemp & strDelimeterIn & FIXStr(dClickE, -NumPlaces)

                strTemp = strTemp & strDelimeterIn & Trim(Str(dbRSPoints.Fields("Units").Value))

                ' Latitude goes to Calcs.DMS as it is. For longitude, only the magnitude is
                ' converted and a '-' is added for negative values. If neither DMS nor decimal
                ' degrees is checked, each row ends after Units.
                If formGPSMain.oDMS.Checked Then
                    'this can crash if you try to export any other type other than DD!!!!
                    answer = CDbl(dbRSPoints.Fields("GPSLat").Value)
                    TempLat = Calcs.DMS(answer)
                    strTemp = strTemp & strDelimeterIn & TempLat

                    answer = CDbl(dbRSPoints.Fields("GPSLong").Value)
                    If answer < 0 Then
                        TempDMS = "-" & Calcs.DMS(Math.Abs(answer))

                    Else
                        TempDMS = Calcs.DMS(answer)
                    End If

                    strTemp = strTemp & strDelimeterIn & TempDMS
                ElseIf formGPSMain.oDecDeg.Checked Then

                    strTemp = strTemp & strDelimeterIn & Trim(Str(dbRSPoints.Fields("GPSLat").Value))
                    strTemp = strTemp & strDelimeterIn & Trim(Str(dbRSPoints.Fields("GPSLong").Value))

                End If


                sw1.WriteLine(strTemp)

                ' The label counts down from the total to 1. Refresh repaints it during this
                ' blocking loop, which would otherwise leave it unchanged until the export ends.
                formGPSMain.LExpProgress.Text = Trim(CStr(RecordsetRecords))

                formGPSMain.LExpProgress.Refresh()
                RecordsetRecords = RecordsetRecords - 1
                dbRSPoints.MoveNext()
            Loop Until dbRSPoints.EOF
            afxLng = TempAFX
            Call WaitCursor(False)

            sw1.Close()

            Call ReOpenPoints()

            formGPSMain.LExpProgress.Text = ""
            formGPSMain.fExport.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Removes apostrophes, existing periods and double quotes, and turns the degree sign into the
    ''' one decimal point. This packs the digits as degrees.minutes-seconds rather than converting
    ''' them. Example: 45°30'15" becomes "45.3015", and 45°30'15.5" becomes "45.30155".
    ''' </summary>
    Public Function DMSSymbolsToDec(ByVal DMSin As String) As String
        Dim temp As String


        'symbols are 176,"'"
        'when asked, needs to return nnn.nnnn value
        temp = Replace(DMSin, "'", "")

        temp = Replace(temp, ".", "")
        temp = Replace(temp, Chr(176), ".")
        DMSSymbolsToDec = Replace(temp, Chr(34), "")

    End Function

    ''' <summary>
    ''' Draws on a Graphics from CreateGraphics, so the lines are not kept and a later repaint of
    ''' fOverview clears them. MyCols and MyRows must be above zero.
    ''' </summary>
    Public Sub ResizeOverviewGrid(ByVal MyCols As Integer, ByVal MyRows As Integer)
        Dim g As System.Drawing.Graphics
        Dim p As Pen = New System.Drawing.Pen(Color.Black)
        Dim Myheight, MyWidth As Integer
        Dim x As Integer


        'Draws large overview GRID
        'resizes grid based on number of rows/columns

        g = formGPSMain.fOverview.CreateGraphics

        formGPSMain.fOverview.BackColor = System.Drawing.Color.LightGray

        ' The usable height leaves out the heights of the file-name and job-name labels.
        Myheight = formGPSMain.fOverview.Height - formGPSMain.LFileName.Height - formGPSMain.LJobName.Height

        MyWidth = formGPSMain.fOverview.Width

        Dim BlockWidth As Integer
        Dim BlockHeight As Integer


        ' The division gives a Double and CInt rounds it, so the cells may not fill the area
        ' exactly. Example: width 100 with 3 columns gives 33, and lines are drawn at 0, 33, 66
        ' and 99.
        BlockWidth = CInt(MyWidth / MyCols)
        BlockHeight = CInt(Myheight / MyRows)

        For x = 0 To (MyCols * BlockWidth) Step BlockWidth
            g.DrawLine(p, x, 0, x, Myheight)
        Next x
        For x = 0 To (MyRows * BlockHeight) Step BlockHeight
            g.DrawLine(p, 0, x, MyWidth, x)
        Next x

        g.Dispose()

    End Sub

    ''' <summary>
    ''' When FlashOverride is set, a request to show text returns at once, before the timer is
    ''' touched. A request to hide always hides the text, and still starts FlashTimer when iTimer is
    ''' positive.
    ''' </summary>
    Public Sub FlashMessage(ByVal sText As String, ByVal bOn As Boolean, ByVal iTimer As Integer)
        'sText is string to display
        'bOn = 1 if to visible = true, 0 if not
        With formGPSMain
            If bOn = True And FlashOverride = False Then
                .tInfo.Text = sText
                .tInfo.Visible = True
                .tInfo.BringToFront()
            ElseIf bOn = True And FlashOverride = True Then
                Exit Sub
            ElseIf bOn = False Then
                .tInfo.Visible = False

            End If

            ' iTimer sets FlashTimer.Interval in milliseconds; 0 or less leaves the timer as it
            ' is.
            If iTimer > 0 Then
                .FlashTimer.Interval = iTimer
                .FlashTimer.Enabled = True
            End If

        End With
    End Sub


    ''' <summary>
    ''' Saves the background scroll offsets, draws with offsets 0,0, then restores the saved values.
    ''' The color is unpacked with ReverseRGB into r, g, b in matching order, and a small cross 5
    ''' units each side with width argument 1 is drawn at the stored position.
    ''' </summary>
    Public Sub ShowDot(ByVal lColor As Long)
        Dim b As Byte
        Dim g As Byte
        Dim r As Byte

        Dim iOldFromOffsetX, iOldFromOffsetY As Integer


        'CODE TO DETERMINE iToOffset-X & Y and iFromoffset-X & Y
        'find offsets for background
        With formGPSMain.Game1
            .DrawBackgroundScrollGetOffsets(iOldFromOffsetX, iOldFromOffsetY)
            'Best to always use just the background window
            .DrawBackgroundScrollSetOffsets(0, 0)
            ReverseRGB(lColor, r, g, b)
            .DrawSetDrawColor(r, g, b)
            .DrawLine(gKeepX + gKeepFromOffsetX - 5, gKeepY + gKeepFromOffsetY, gKeepX + gKeepFromOffsetX + 5, gKeepY + gKeepFromOffsetY, 1, True)
            .DrawLine(gKeepX + gKeepFromOffsetX, gKeepY + gKeepFromOffsetY - 5, gKeepX + gKeepFromOffsetX, gKeepY + gKeepFromOffsetY + 5, 1, True)
            .DrawBackgroundScrollSetOffsets(iOldFromOffsetX, iOldFromOffsetY)
            'reset offsets
        End With

    End Sub

End Module
