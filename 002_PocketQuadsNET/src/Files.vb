' Opens, creates and queries the job database and draws its stored points and lines onto the main
' map display. A job is one database file with Points, Lines and Defaults tables. The file holds
' one shared connection and two long-lived recordsets. Those recordsets normally hold the whole
' Points and Lines tables, which is what StoreNewPoint and StoreNewLine append to. The search and
' redraw methods briefly replace them with filtered queries, then restore the full query through
' ReOpenPoints or ReOpenLines, so any new query path must end by restoring the full recordset
' before other code uses it.
Option Strict Off
Option Explicit On 

Imports System.Reflection
Imports InTheHand.Data.Adoce

Module Files

    ''' <summary>
    ''' The single connection for the open job; every recordset here is opened against it, so it
    ''' must be open before any query method runs.
    ''' </summary>
    Public dbCN As AdoceConnection
    ''' <summary>
    ''' Scratch recordset used only by CreateDB to run CREATE statements; it is disposed and set to
    ''' Nothing after each one.
    ''' </summary>
    Public dbRS As Recordset
    ''' <summary>
    ''' Holds "SELECT * From Points" between operations. Filtering methods close it, reopen it with
    ''' a WHERE clause and then restore the full query.
    ''' </summary>
    Public dbRSPoints As Recordset
    ''' <summary>
    ''' Lines counterpart of dbRSPoints, restored to the full table by ReOpenLines.
    ''' </summary>
    Public dbRSLines As Recordset
    ''' <summary>
    ''' Shared SQL text used by EstablishConnection, GetAutoPoint and GetAutoLine; several other
    ''' methods declare a local MySQL that hides this one.
    ''' </summary>
    Public MySQL As String

    '-------- Opens all the files in a job -------------------------------------
    Public Sub EstablishConnection(ByVal MyFile As String)

        Dim myret As Boolean
        Dim mySetting As New RegAccess
        Dim begN As Integer = 0

        ' Switching jobs tears down in order: saved defaults, then the view form, then the
        ' recordsets and finally the connection they depend on.
        If JobIsOpen Then
            Call StoreDefaults()
            If Not formViewPoints Is Nothing Then
                ' Bindings are cleared before the form closes, so its text boxes drop their links
                ' to dbRSPoints before that recordset is disposed below.
                Call RemoveBindings()
                formViewPoints.Close()
                formViewPoints.Dispose()
                formViewPoints = Nothing
            End If
            dbRSPoints.Close()
            dbRSPoints.Dispose()
            dbRSPoints = Nothing
            dbRSLines.Close()
            dbRSLines.Dispose()
            dbRSLines = Nothing
            dbCN.Close()
            dbCN.Dispose()
            dbCN = Nothing
            JobIsOpen = False
        End If

        '-- open job file and search indexes --
        dbCN = New AdoceConnection

        ' A missing file leaves JobIsOpen False and dbCN as a new, unopened connection. Any
        ' previous job has already been closed by this point.
        If System.IO.File.Exists(MyFile) = False Then
            Call ShowMessage(MyFile & " not found.", 2)
            Exit Sub
        End If

        Call dbCN.Open(MyFile)

        ' open the Points file
        MySQL = "SELECT * From Points"
        dbRSPoints = New Recordset
        Call dbRSPoints.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        dbRSLines = New Recordset
        Call dbRSLines.Open("SELECT * From Lines", dbCN, LockType.Optimistic, CommandType.Text)

        JobIsOpen = True
        ' The label shows only the file name. For example, \My Documents\job1.cdb shows job1.cdb,
        ' and a path without a separator is shown whole.
        begN = InStrRev(MyFile, IO.Path.DirectorySeparatorChar)
        If begN = 0 Then
            formGPSMain.LJobName.Text = MyFile
        Else
            formGPSMain.LJobName.Text = Mid(MyFile, begN + 1, Len(MyFile) - begN)
        End If

        JobFileName = MyFile

        ' The next steps need the connection and both recordsets open. GetAutoPoint and
        ' GetAutoLine close and reopen those recordsets, so they must run after the Open calls
        ' above.
        Call ReadJobDefaults()
        Call FlashMessage(formGPSMain.LJobName.Text & " opened.", True, 1000)

        ' Records the opened path under Settings/Job in the registry.
        myret = mySetting.SetValue("Settings", "Job", MyFile)

        AutoPointNum = GetAutoPoint()
        AutoLineNum = GetAutoLine()

    End Sub

    '-------- Return path to executable ---------------------------------------------
    Public Function GetAppPath() As String

        Dim sPath As String

        ' Uses the directory part of the executing assembly's CodeBase.
        sPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase.ToString)

        Return sPath

    End Function

    '---------- Copy PQMaster database ---------------------------
    Public Function CopyMaster(ByVal NewPath As String, ByVal AskOverwrite As Boolean) As Boolean

        ' Receives the ShowMessage result, which is compared with DialogResult.No when the
        ' overwrite prompt is used.
        Dim d As Integer
        Dim MasterFile As String
        Dim bRet As Boolean = False

        bRet = False
        ' Declining the prompt leaves through Exit Function before the Return, so the function
        ' yields the Boolean default, False. Without AskOverwrite an existing file is replaced
        ' without a prompt.
        If System.IO.File.Exists(NewPath) Then
            If AskOverwrite Then
                d = ShowMessage("File already exists." & vbCrLf & "Overwrite?", 4)
                If d = System.Windows.Forms.DialogResult.No Then
                    Exit Function
                End If
            End If
        End If
        ' The template is PQMaster.cdb in the folder returned by
        ' DaltaDex.ASprite.Utility.AppPath().
        MasterFile = DaltaDex.ASprite.Utility.AppPath() + "\PQMaster.cdb"
        ' The overwrite argument is True, so the copy replaces NewPath. No Try surrounds it, so a
        ' copy failure propagates to the caller rather than returning False.
        System.IO.File.Copy(MasterFile, NewPath, True)
        bRet = True

        Return bRet

    End Function

    '-------- Store new point into Points table ----------------------------------------------
    Public Sub StoreNewPoint()

        Dim mysound As New AdoceEngine

        ' Nothing is written when no job is open, and AutoPointNum is not advanced either.
        If JobIsOpen = False Then Exit Sub
        dbRSPoints.AddNew()
        ' AutoPointNum is used as given and incremented only after Update. GetAutoPoint seeds it
        ' with the highest stored Point plus one.
        dbRSPoints.Fields("Point").Value = CInt(AutoPointNum)
        dbRSPoints.Fields("North").Value = gKeepN
        dbRSPoints.Fields("East").Value = gKeepE
        dbRSPoints.Fields("Elev").Value = gKeepZ
        dbRSPoints.Fields("Zone").Value = formSettings.Combo2.SelectedIndex
        dbRSPoints.Fields("MyText").Value = gKeepText
        dbRSPoints.Fields("Quad").Value = CurrentQuad
        dbRSPoints.Fields("Slice").Value = ImageIndex
        dbRSPoints.Fields("X").Value = gKeepX
        dbRSPoints.Fields("Y").Value = gKeepY
        dbRSPoints.Fields("OffsetX").Value = gKeepFromOffsetX
        dbRSPoints.Fields("OffsetY").Value = gKeepFromOffsetY
        dbRSPoints.Fields("Font").Value = gKeepFont
        dbRSPoints.Fields("Points").Value = gKeepPoints
        ' The four font-style flags are stored as 1 or 0. DisplayPoint and RegenPoints read any
        ' nonzero value back as True.
        If gKeepWeight Then
            dbRSPoints.Fields("Weight").Value = 1
        Else
            dbRSPoints.Fields("Weight").Value = 0
        End If
        If gKeepItalic Then
            dbRSPoints.Fields("Italic").Value = 1
        Else
            dbRSPoints.Fields("Italic").Value = 0
        End If
        If gKeepUnderline Then
            dbRSPoints.Fields("Underline").Value = 1
        Else
            dbRSPoints.Fields("Underline").Value = 0
        End If
        If gKeepStrikeOut Then
            dbRSPoints.Fields("Strikeout").Value = 1
        Else
            dbRSPoints.Fields("Strikeout").Value = 0
        End If
        dbRSPoints.Fields("Layer").Value = gKeepLayer
        dbRSPoints.Fields("ColorR").Value = gKeepTextRed
        dbRSPoints.Fields("ColorG").Value = gKeepTextGreen
        dbRSPoints.Fields("ColorB").Value = gKeepTextBlue
        ' Deleted is set to 0 because every filtered Points query here selects only Deleted = 0,
        ' so a new point is included in searches and redraws.
        dbRSPoints.Fields("Visible").Value = 1
        dbRSPoints.Fields("Deleted").Value = 0
        '-- start new items --
        dbRSPoints.Fields("FCode").Value = gKeepFC
        dbRSPoints.Fields("Att").Value = gKeepAtt
        dbRSPoints.Fields("ClickN").Value = gKeepClickN
        dbRSPoints.Fields("ClickE").Value = gKeepClickE
        dbRSPoints.Fields("Units").Value = EngMet
        dbRSPoints.Fields("GPSLat").Value = gLat
        dbRSPoints.Fields("GPSLong").Value = gLong
        Call dbRSPoints.Update()

        formGPSMain.Sound1.Play()
        mysound.Flush()
        AutoPointNum = AutoPointNum + 1

    End Sub

    ''' <summary>
    ''' Clears the data bindings of the 13 text boxes on formViewPoints. Callers check that the form
    ''' is not Nothing first, because the With block would fail without it.
    ''' </summary>
    Public Sub RemoveBindings()

        With formViewPoints
            .tName.DataBindings.Clear()
            .tNorth.DataBindings.Clear()
            .tEast.DataBindings.Clear()
            .tLat.DataBindings.Clear()
            .tLong.DataBindings.Clear()
            .tElev.DataBindings.Clear()
            .tAutoNum.DataBindings.Clear()
            .tQuad.DataBindings.Clear()
            .tSlice.DataBindings.Clear()
            .tTapN.DataBindings.Clear()
            .tTapE.DataBindings.Clear()
            .tUnits.DataBindings.Clear()
            .tLayer.DataBindings.Clear()
        End With

    End Sub

    ''' <summary>
    ''' Restores dbRSPoints to the unfiltered table after a filtered query. It requires dbCN to be
    ''' open.
    ''' </summary>
    Public Sub ReOpenPoints()

        dbRSPoints.Close()
        dbRSPoints.Open("SELECT * From Points", dbCN, LockType.Optimistic, CommandType.Text)

    End Sub

    '-------- Create a database file --------------------------------------------------
    Public Function CreateDB(ByVal MyFile As String) As Boolean

        Dim mysound As New AdoceEngine
        Dim ssql As String
        Dim sSQLLine As String
        Dim sSQLDef As String

        '-- do not allow overwriting existing files --
        If System.IO.File.Exists(MyFile) Then
            Call ShowMessage("Overwriting existing files is not allowed.", 1)
            CreateDB = False
            Exit Function
        End If

        Call WaitCursor(True)
        ' The return value is set to True up front. Every later path runs to the end without
        ' another assignment, so the function returns True from here on.
        CreateDB = True

        '-- close existing files --
        If JobIsOpen Then
            If Not formViewPoints Is Nothing Then
                Call RemoveBindings()
                formViewPoints.Close()
                formViewPoints.Dispose()
                formViewPoints = Nothing
            End If
            dbRSPoints.Close()
            dbRSPoints.Dispose()
            dbRSPoints = Nothing
            dbRSLines.Close()
            dbRSLines.Dispose()
            dbRSLines = Nothing
            dbCN.Close()
            dbCN.Dispose()
            dbCN = Nothing
            JobIsOpen = False
        End If

        '-- open new file --
        dbCN = New AdoceConnection
        dbRS = New Recordset
        ' Embedded apostrophes are doubled so the path stays one SQL literal. For example,
        ' Bob's.cdb becomes 'Bob''s.cdb'. This Open call is given no connection.
        Call dbRS.Open("CREATE DATABASE '" & Replace(MyFile, "'", "''") & "'")   '- create the database
        dbRS.Dispose()
        dbRS = Nothing
        dbCN.Dispose()
        dbCN = Nothing

        ' The Points column names match the Fields names written by StoreNewPoint and read by the
        ' draw and search methods.
        ssql = "Points ("
        ssql = ssql & "Point int, North float, East float, Elev float, Zone int, "
        ssql = ssql & "MyText text, Quad text, Slice text, X int, Y int, "
        ssql = ssql & "OffsetX int, OffsetY int, Font text, Points int, Weight int, "
        ssql = ssql & "Italic int, Underline int, Strikeout int, Layer text, "
        ssql = ssql & "ColorR int, ColorG int, ColorB int, Visible int, "
        ssql = ssql & "FCode text, Att text, ClickN float, ClickE float, "
        ssql = ssql & "Units int, GPSLat float, GPSLong float, Deleted int )"
        ' A new connection is opened on the freshly created file so the three CREATE TABLE
        ' statements run against it.
        dbCN = New AdoceConnection
        Call dbCN.Open(MyFile)
        dbRS = New Recordset
        Call dbRS.Open("CREATE TABLE " & ssql, dbCN, LockType.Optimistic, CommandType.Text)
        dbRS.Dispose()
        dbRS = Nothing

        sSQLLine = "Lines ("
        sSQLLine = sSQLLine & "Line int, FromN float, FromE float, FromZ float, Zone int, "
        sSQLLine = sSQLLine & "Quad text, Slice int, FromX int, FromY int, FromOffsetX int, "
        sSQLLine = sSQLLine & "FromOffsetY int, ToN float, ToE float, ToZ float, ToX int, ToY int, "
        sSQLLine = sSQLLine & "ToOffsetX int, ToOffsetY int, Width int, Layer int, ColorR int, "
        sSQLLine = sSQLLine & "ColorG int, ColorB int, Visible int, Deleted int )"
        dbRS = New Recordset
        Call dbRS.Open("CREATE TABLE " & sSQLLine, dbCN, LockType.Optimistic, CommandType.Text)
        dbRS.Dispose()
        dbRS = Nothing

        ' A Defaults table is created here. It is not otherwise read or written in this file.
        sSQLDef = "Defaults (MyIndex int, Units int, Zone int )"
        dbRS = New Recordset
        Call dbRS.Open("CREATE TABLE " & sSQLDef, dbCN, LockType.Optimistic, CommandType.Text)
        dbRS.Dispose()
        dbRS = Nothing

        dbCN.Close()
        dbCN.Dispose()
        dbCN = Nothing

        Call mysound.Flush()

        Call WaitCursor(False)

    End Function

    '------- Find a point for Stakeout or View/Edit Point operations-------------------
    Public Function FindPointByNE(ByVal iCallingSub As Integer) As Boolean

        Dim WPLayer As Integer
        Dim I_RecNum As Long
        Dim i As Long
        Dim WPString As String
        Dim WO_FromE, WO_FromN As Double
        Dim WPN, WPE As Double
        Dim foundit As Boolean
        Dim Tolerance As Double
        Dim Dist As Double
        Dim MySQL As String

        '-- how far off can we be setting out points --
        Tolerance = CDbl(formSettings.tScreenTapRad.Text)

        '- find points within TapRad of this position -
        dbRSPoints.Close()
        MySQL = "SELECT * From Points WHERE Points.Deleted = 0"
        ' Only records with Deleted = 0 are searched. An empty result restores the full recordset
        ' and returns the default False.
        dbRSPoints.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        If dbRSPoints.Count = 0 Then
            Call ReOpenPoints()
            Exit Function
        End If

        Call WaitCursor(True)

        dbRSPoints.MoveFirst()
        WPString = ""
        Call FlashMessage("Searching...", True, 0)
        Do While Not dbRSPoints.EOF

            ' Only points whose text contains the [Waypoint] marker are candidates. The marker is
            ' removed wherever the name is shown or copied.
            If InStr(dbRSPoints.Fields("MyText").ToString, "[Waypoint]") > 0 Then

                ' Slice 0 records are compared by their North and East fields. Any other slice
                ' uses the ClickN and ClickE fields.
                If dbRSPoints.Fields("Slice").Value = 0 Then
                    WPN = dbRSPoints.Fields("North").Value
                    WPE = dbRSPoints.Fields("East").Value
                Else
                    WPN = dbRSPoints.Fields("ClickN").Value
                    WPE = dbRSPoints.Fields("ClickE").Value
                End If

                ' When the record's stored units differ from EngMet, Unit is set to the record's
                ' units just before CnvtD is applied to both coordinates.
                If dbRSPoints.Fields("Units").Value <> EngMet Then
                    Unit = dbRSPoints.Fields("Units").Value
                    WPN = CnvtD(WPN)
                    WPE = CnvtD(WPE)
                End If

                ' Planar distance to the tapped position. For example, a waypoint at (100,200) and
                ' a tap at (103,204) give 5. With a radius of 10 this matches, and later
                ' candidates must then be within 5.
                Dist = Math.Sqrt((WPN - gKeepClickN) ^ 2 + (WPE - gKeepClickE) ^ 2)
                If IsNumeric(dbRSPoints.Fields("Layer").Value) Then
                    WPLayer = dbRSPoints.Fields("Layer").Value
                Else
                    WPLayer = 0
                End If

                ' A non-numeric Layer counts as layer 0. Ties at the same distance go to the later
                ' record, because the test uses <=.
                If Dist <= Tolerance And LayerVisible(WPLayer) Then
                    WPString = dbRSPoints.Fields("MyText").ToString
                    ' The match is remembered by its position, because the loop moves the cursor
                    ' on past it.
                    I_RecNum = dbRSPoints.AbsolutePosition
                    Tolerance = Dist
                    WO_FromN = WPN
                    WO_FromE = WPE
                End If

            End If

            dbRSPoints.MoveNext()

        Loop
        Call FlashMessage("Searching...", False, 0)
        Call WaitCursor(False)

        If WPString <> "" Then
            '-- Select this as the only point --
            dbRSPoints.MoveFirst()
            ' Stepping I_RecNum - 1 times from the first record lands on the record whose
            ' AbsolutePosition was I_RecNum, counting positions from 1. DisplayPoint then reads
            ' that current record.
            For i = 1 To I_RecNum - 1
                dbRSPoints.MoveNext()
            Next i

            ' TapSearch is cleared before the found point is drawn in HotPink.
            TapSearch = False
            Call DisplayPoint(Color.HotPink)
            foundit = True
        Else
            foundit = False
        End If

        '---------------------------------------------------
        If WPString = "" Then
            ' With no match the full recordset is restored and the function returns the default
            ' False. On a match, for caller 1 the full recordset is restored. For caller 2 the
            ' recordset is left filtered and positioned on the found record. Caller 3 only copies
            ' the coordinates and waypoint name into the From or To end of the inverse, chosen by
            ' Inverse.
            Call ReOpenPoints()
            Exit Function
        End If

        If iCallingSub = 1 Then
            Call ReOpenPoints()
            formGPSMain.btnStake.Pushed = True
            formGPSMain.tStakePt.Text = Replace(WPString, "[Waypoint]", "")
            formGPSMain.fStakeout.Visible = True
            formGPSMain.fStakeout.BringToFront()
            formGPSMain.tStakePt.Focus()

        ElseIf iCallingSub = 2 Then
            ' Closing frmEdit disposes it, so the next view needs a new one.
            If formEdit.IsDisposed Then formEdit = New frmEdit
            formEdit.Show()
            formEdit.BringToFront()
            formEdit.Focus()
        ElseIf iCallingSub = 3 Then
            If Inverse = False Then
                InvFromN = WO_FromN
                InvFromE = WO_FromE
                InvFromWP = Replace(WPString, "[Waypoint]", "")
            Else
                InvToN = WO_FromN
                InvToE = WO_FromE
                InvToWP = Replace(WPString, "[Waypoint]", "")
            End If
        End If

        Return foundit

    End Function

    '-------- Displays and centers a point ------------------------------------
    Public Sub DisplayPoint(ByVal lColor As System.Drawing.Color)

        ' DisplayPoint draws the current dbRSPoints record, so the cursor must already be on a
        ' record.
        Dim fBold As Boolean
        Dim fItalic As Boolean
        Dim fStrike As Boolean
        Dim fUnderline As Boolean
        Dim mytext As String

        Dim savelineColor As System.Drawing.Color
        Dim saveTextColor As System.Drawing.Color

        With formGPSMain.Game1

            ' The configured line and text colours are kept as ARGB values and put back at the
            ' end, after the temporary highlight colour.
            savelineColor = Color.FromArgb(gKeepLineColor)
            saveTextColor = Color.FromArgb(gKeepTextColor)
            Dim iaddx As Integer = CInt(gGameX)     ' so we do not lose precision
            Dim iaddy As Integer = CInt(gGameY)
            .DrawBackgroundScrollGetOffsets(iaddx, iaddy)
            gGameY = iaddy      'gets put back as long
            gGameX = iaddx
            .DrawBackgroundScrollSetOffsets(0, 0)

            .DrawSetDrawColor(lColor)
            .DrawSetTextColor(lColor)

            Dim iLayer As Integer
            If IsNumeric(dbRSPoints.Fields("Layer").Value) Then
                iLayer = CInt(dbRSPoints.Fields("Layer").ToString)
            Else
                iLayer = 0
            End If

            ' The point is drawn only when its layer is visible and its Slice and Quad match the
            ' image now shown. Otherwise only the scroll offsets and colours are restored.
            If LayerVisible(iLayer) And _
                (dbRSPoints.Fields("Slice").Value = ImageIndex) And _
                (CurrentQuad = dbRSPoints.Fields("Quad").ToString) Then

                If dbRSPoints.Fields("Italic").Value = 0 Then
                    fItalic = False
                Else
                    fItalic = True
                End If
                If dbRSPoints.Fields("Underline").Value = 0 Then
                    fUnderline = False
                Else
                    fUnderline = True
                End If
                If dbRSPoints.Fields("Strikeout").Value = 0 Then
                    fStrike = False
                Else
                    fStrike = True
                End If
                If dbRSPoints.Fields("Weight").Value = 0 Then
                    fBold = False
                Else
                    fBold = True
                End If

                With formGPSMain.Game1
                    .DrawSetFontName(dbRSPoints.Fields("Font").ToString)
                    .DrawSetFontSize(dbRSPoints.Fields("Points").Value)
                    .DrawSetFontStyle(fBold, fItalic, fStrike, fUnderline)
                End With

                ' gKeepX, gKeepY and the offsets are left holding this record's values after the
                ' call returns.
                gKeepX = dbRSPoints.Fields("X").Value
                gKeepY = dbRSPoints.Fields("Y").Value
                gKeepFromOffsetX = dbRSPoints.Fields("OffsetX").Value
                gKeepFromOffsetY = dbRSPoints.Fields("OffsetY").Value
                mytext = dbRSPoints.Fields("MyText").ToString
                Call ShowCross()
                mytext = Replace(mytext, "[Waypoint]", "")
                ' Text is placed 15 pixels right of and 15 above the point plus its offset. For
                ' example, X=100, OffsetX=5, Y=50 and OffsetY=0 put the text at (120,35).
                formGPSMain.Game1.DrawText(mytext, gKeepX + gKeepFromOffsetX + 15, gKeepY + gKeepFromOffsetY - 15, True)
            End If

            .DrawBackgroundScrollSetOffsets(CInt(gGameX), CInt(gGameY))
        End With

        With formGPSMain.Game1
            .DrawSetDrawColor(savelineColor)
            .DrawSetTextColor(saveTextColor)
        End With

    End Sub

    '-------- Regenerate all points in view ------------------------------------
    Public Sub RegenPoints()

        Dim fBold As Boolean
        Dim fItalic As Boolean
        Dim fStrike As Boolean
        Dim fUnderline As Boolean
        Dim mytext As String
        Dim MySQL As String

        Dim I_Layer As Integer

        dbRSPoints.Close()
        ' The filter keeps non-deleted points on the current quad and image slice. Apostrophes in
        ' the quad name are doubled so the literal stays intact.
        MySQL = "SELECT * From Points WHERE Points.Deleted = 0 AND Points.Quad = '" & Replace(CurrentQuad, "'", "''") & "' AND Points.Slice = " & ImageIndex
        dbRSPoints.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        If dbRSPoints.Count = 0 Then
            Call ReOpenPoints()
            Exit Sub
        End If

        Call WaitCursor(True)
        dbRSPoints.MoveFirst()

        ' Offsets are zeroed for the whole loop, so stored pixel positions are drawn without the
        ' scroll shift.
        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(0, 0)
        Do While Not dbRSPoints.EOF
            If IsNumeric(dbRSPoints.Fields("Layer").Value) Then
                I_Layer = CInt(dbRSPoints.Fields("Layer").ToString)
            Else
                I_Layer = 0
            End If
            If LayerVisible(I_Layer) Then
                ' Each point's text uses its own stored RGB colour.
                formGPSMain.Game1.DrawSetTextColor(dbRSPoints.Fields("ColorR").Value, dbRSPoints.Fields("ColorG").Value, dbRSPoints.Fields("ColorB").Value)
                If dbRSPoints.Fields("Italic").Value = 0 Then
                    fItalic = False
                Else
                    fItalic = True
                End If
                If dbRSPoints.Fields("Underline").Value = 0 Then
                    fUnderline = False
                Else
                    fUnderline = True
                End If
                If dbRSPoints.Fields("Strikeout").Value = 0 Then
                    fStrike = False
                Else
                    fStrike = True
                End If
                If dbRSPoints.Fields("Weight").Value = 0 Then
                    fBold = False
                Else
                    fBold = True
                End If

                With formGPSMain.Game1
                    gKeepPoints = dbRSPoints.Fields("Points").Value
                    ' The font name is always Tahoma here, while DisplayPoint uses the stored Font
                    ' field. The size comes from the record and is also left in gKeepPoints.
                    .DrawSetFontName("Tahoma")
                    .DrawSetFontSize(gKeepPoints)
                    .DrawSetFontStyle(fBold, fItalic, fStrike, fUnderline)
                End With

                gKeepX = dbRSPoints.Fields("X").Value
                gKeepY = dbRSPoints.Fields("Y").Value
                gKeepFromOffsetX = dbRSPoints.Fields("OffsetX").Value
                gKeepFromOffsetY = dbRSPoints.Fields("OffsetY").Value
                mytext = dbRSPoints.Fields("MyText").ToString
                Call ShowCross()
                mytext = Replace(mytext, "[Waypoint]", "")
                formGPSMain.Game1.DrawText(mytext, gKeepX + gKeepFromOffsetX + 15, gKeepY + gKeepFromOffsetY - 15, True)
            End If
            dbRSPoints.MoveNext()
        Loop
        Call WaitCursor(False)

        ' Restoring the full recordset leaves gKeepX, gKeepY and the offsets set from the last
        ' visible point drawn.
        Call ReOpenPoints()

    End Sub

    '------- Regenerate all lines -----------------------------------------
    Public Sub RegenLines()

        Dim I_Layer As Integer
        Dim MySQL As String

        dbRSLines.Close()
        ' Same quad, slice and Deleted filter as RegenPoints, applied to the Lines table.
        MySQL = "SELECT * From Lines WHERE Lines.Deleted = 0 AND Lines.Quad = '" & Replace(CurrentQuad, "'", "''") & "' AND Lines.Slice = " & ImageIndex
        dbRSLines.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        If dbRSLines.Count = 0 Then
            Call ReOpenLines()
            Exit Sub
        End If

        Call WaitCursor(True)
        dbRSLines.MoveFirst()

        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(0, 0)

        Do While Not dbRSLines.EOF

            If IsNumeric(dbRSLines.Fields("Layer").Value) Then
                I_Layer = dbRSLines.Fields("Layer").Value
            Else
                I_Layer = 0
            End If

            If LayerVisible(I_Layer) Then
                ' Any exception from the stored colour, for example a value that cannot be used as
                ' a colour component, falls back to black for that line.
                Try
                    formGPSMain.Game1.DrawSetDrawColor(dbRSLines.Fields("ColorR").Value, dbRSLines.Fields("ColorG").Value, dbRSLines.Fields("ColorB").Value)
                Catch ex As Exception
                    formGPSMain.Game1.DrawSetDrawColor(0, 0, 0)
                End Try

                LineX1 = dbRSLines.Fields("FromX").Value
                LineY1 = dbRSLines.Fields("FromY").Value
                LineOffX1 = dbRSLines.Fields("FromOffsetX").Value
                LineOffY1 = dbRSLines.Fields("FromOffsetY").Value
                LineX2 = dbRSLines.Fields("ToX").Value
                LineY2 = dbRSLines.Fields("ToY").Value
                LineOffX2 = dbRSLines.Fields("ToOffsetX").Value
                LineOffY2 = dbRSLines.Fields("ToOffsetY").Value

                ' Each end is its stored pixel position plus its offset. For example, FromX=40 and
                ' FromOffsetX=-4 start the line at x=36. The width always comes from
                ' gKeepLineWidth, not the stored Width column.
                formGPSMain.Game1.DrawLine(LineX1 + LineOffX1, LineY1 + LineOffY1, LineX2 + LineOffX2, LineY2 + LineOffY2, gKeepLineWidth, True)
            End If

            dbRSLines.MoveNext()

        Loop

        Call WaitCursor(False)

        Call ReOpenLines()

    End Sub

    '-------- Reset Lines Recordset to default -------------------------------
    Public Sub ReOpenLines()

        dbRSLines.Close()
        dbRSLines.Open("SELECT * From Lines", dbCN, LockType.Optimistic, CommandType.Text)

    End Sub

    '-------- Plot Points GPS was imported from -----------------------------
    Public Sub PlotImportedPoints()

        Dim iAddx As Integer
        Dim iAddy As Integer

        ' Nothing is drawn without a current quad, or when MenuItem41 is unchecked.
        If CurrentQuad = "" Then
            Exit Sub
        End If

        If formGPSMain.MenuItem41.Checked = False Then Exit Sub

        dbRSPoints.Close()
        Dim bKeepCenter As Boolean
        Dim ilayer As Integer
        Dim Simage_n, Simage_e As Double
        Dim nPointSlice As Integer
        Dim MySQL As String

        ' Only Slice 0 records on the current quad are read. Their slice is recomputed below from
        ' the converted coordinates.
        MySQL = "SELECT * From Points WHERE Points.Deleted = 0 AND Points.Quad = '" & Replace(CurrentQuad, "'", "''") & "' AND Points.Slice = 0"
        dbRSPoints.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        If dbRSPoints.Count = 0 Then
            Call ReOpenPoints()
            Exit Sub
        End If

        ' A pushed Center button is released for the drawing pass and pushed again at the end if
        ' it was on.
        If formGPSMain.btnCenter.Pushed Then
            bKeepCenter = True
            formGPSMain.btnCenter.Pushed = False
        Else
            bKeepCenter = False
        End If

        Call WaitCursor(True)
        dbRSPoints.MoveFirst()

        ' The scroll offsets are saved into locals and reapplied after the loop, rather than kept
        ' in gGameX and gGameY as DisplayPoint does.
        formGPSMain.Game1.DrawBackgroundScrollGetOffsets(iAddx, iAddy)
        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(0, 0)
        gKeepFromOffsetX = 0
        gKeepFromOffsetY = 0

        Do While Not dbRSPoints.EOF

            If IsNumeric(dbRSPoints.Fields("Layer").Value) Then
                ilayer = CInt(dbRSPoints.Fields("Layer").Value)
            Else
                ilayer = 0
            End If

            If LayerVisible(ilayer) Then
                With formGPSMain.Game1
                    .DrawSetFontName("Tahoma")
                    .DrawSetFontSize(22)
                    .DrawSetFontStyle(True, False, False, False)
                End With

                ' Unit is fixed to 2 before the RevCnvt calls convert the stored North and East
                ' values.
                Unit = 2

                Simage_n = CDbl(Calcs.RevCnvt(CDbl(dbRSPoints.Fields("North").Value)))
                Simage_e = CDbl(Calcs.RevCnvt(CDbl(dbRSPoints.Fields("East").Value)))
                ' FromJobToImage sets ImageN and ImageE. The GeoReverseComp functions then turn
                ' them into the pixel coordinates held in gKeepX and gKeepY.
                Call FromJobToImage(Simage_n, Simage_e, False)
                gKeepY = CInt(GeoReverseCompN(ImageN))
                gKeepX = CInt(GeoReverseCompE(ImageE))
                nPointSlice = GetGPSQuadSlice(gKeepX, gKeepY)
                ' Points whose computed slice is not the image now shown are skipped through the
                ' lnext label.
                If nPointSlice <> ImageIndex Then GoTo lnext

                With formGPSMain.Game1
                    .DrawSetDrawColor(System.Drawing.Color.DarkViolet)
                    .DrawSetTextColor(System.Drawing.Color.DarkViolet)
                    ' A 10 by 10 filled square centred on (gGameX, gGameY), with the name drawn 4
                    ' pixels right of that point and 8 above it.
                    .DrawRect(CInt(gGameX - 5), CInt(gGameY - 5), 10, 10, True, True)
                    .DrawText(Replace(dbRSPoints.Fields("MyText").ToString, "[Waypoint]", ""), gGameX + 4, gGameY - 8, True)
                End With
            End If
lnext:
            dbRSPoints.MoveNext()
        Loop

        Call WaitCursor(False)
        formGPSMain.Game1.DrawBackgroundScrollSetOffsets(iAddx, iAddy)
        Call ReOpenPoints()
        If bKeepCenter Then formGPSMain.btnCenter.Pushed = True

    End Sub

    '-------- Get next available Autonumber -------------------------------------
    Public Function GetAutoPoint() As Long

        dbRSPoints.Close()
        ' Ordering by Point puts the highest number last. For example, stored points 1, 2 and 7
        ' give 8, and an empty table gives 1.
        MySQL = "SELECT * From Points Order By Point"
        dbRSPoints.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        If dbRSPoints.Count = 0 Then
            Call ReOpenPoints()
            GetAutoPoint = 1
        Else
            dbRSPoints.MoveLast()
            GetAutoPoint = dbRSPoints.Fields("Point").Value + 1
            Call ReOpenPoints()
        End If

    End Function

    '--------- Get next available Autonumber from Lines -----------------------------------------
    Public Function GetAutoLine() As Long

        dbRSLines.Close()
        ' Unlike GetAutoPoint, this returns the highest stored Line without adding 1, because
        ' StoreNewLine increments AutoLineNum before writing. For example, lines up to 4 give 4
        ' and the next stored line is 5. An empty table gives 1, so the first stored line is 2.
        MySQL = "SELECT * From Lines Order By Line"
        dbRSLines.Open(MySQL, dbCN, LockType.Optimistic, CommandType.Text)

        If dbRSLines.Count = 0 Then
            Call ReOpenLines()
            GetAutoLine = 1
        Else
            dbRSLines.MoveLast()
            GetAutoLine = dbRSLines.Fields("Line").Value
            Call ReOpenLines()
        End If

    End Function

    '------------- Store the next line ----------------------------------------------------
    Public Sub StoreNewLine()

        Dim mysound As New AdoceEngine

        If JobIsOpen = False Then Exit Sub '--if no job is open then do nothing--

        ' The increment comes before AddNew, which pairs with GetAutoLine returning the last used
        ' number.
        AutoLineNum = AutoLineNum + 1
        dbRSLines.AddNew()
        dbRSLines.Fields("Line").Value = CInt(AutoLineNum)
        ' The From and To ground coordinates are both taken from gKeepN, gKeepE and gKeepZ. Only
        ' the pixel endpoints differ, and those come from LineX1 through LineOffY2.
        dbRSLines.Fields("FromN").Value = gKeepN
        dbRSLines.Fields("FromE").Value = gKeepE
        dbRSLines.Fields("FromZ").Value = gKeepZ
        dbRSLines.Fields("Zone").Value = formSettings.Combo2.SelectedIndex
        dbRSLines.Fields("Quad").Value = CurrentQuad
        dbRSLines.Fields("Slice").Value = ImageIndex
        dbRSLines.Fields("FromX").Value = LineX1
        dbRSLines.Fields("FromY").Value = LineY1
        dbRSLines.Fields("FromOffsetX").Value = LineOffX1
        dbRSLines.Fields("FromOffsetY").Value = LineOffY1
        dbRSLines.Fields("ToN").Value = gKeepN
        dbRSLines.Fields("ToE").Value = gKeepE
        dbRSLines.Fields("ToZ").Value = gKeepZ
        dbRSLines.Fields("ToX").Value = LineX2
        dbRSLines.Fields("ToY").Value = LineY2
        dbRSLines.Fields("ToOffsetX").Value = LineOffX2
        dbRSLines.Fields("ToOffsetY").Value = LineOffY2
        dbRSLines.Fields("Width").Value = 1
        ' Without the line settings form the line goes to layer 0. The stored Width is always 1.
        If Not formLineSettings Is Nothing Then
            dbRSLines.Fields("Layer").Value = formLineSettings.cmbLineLayer.SelectedIndex
        Else
            dbRSLines.Fields("Layer").Value = 0
        End If

        dbRSLines.Fields("ColorR").Value = gKeepRed
        dbRSLines.Fields("ColorG").Value = gKeepGreen
        dbRSLines.Fields("ColorB").Value = gKeepBlue
        dbRSLines.Fields("Visible").Value = 1
        dbRSLines.Fields("Deleted").Value = 0
        Call dbRSLines.Update()

        formGPSMain.Sound1.Play()
        mysound.Flush()

    End Sub


End Module
