' Converts between latitude/longitude and northing/easting grid coordinates, and provides an
' on-screen keypad panel for entering degrees, minutes and seconds. When cbDMS is checked,
' focusing tLat or tLong opens the fDMSEntry panel. Keypad buttons go through DMSSelect into the
' box named by DMSBox, and cDMSGo folds the three boxes into decimal degrees, written to the box
' named by FromBox. When the shared gTag is "DMS", the same panel serves the main form instead:
' Activated opens it, and Go or Back sets gTag, fills gDMSReturn on Go, and returns to
' formGPSMain. Button3 calls SPCStart in direction 1 or 2 and reads the shared SPC_* results.
Imports System
Imports Microsoft
Imports Microsoft.Win32
Imports System.Math
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Forms
Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlServerCe
Imports OpenNETCF.Drawing
Imports OpenNETCF.Windows.Forms
Imports Pocket_Quads
Imports GpsToolsNETcf

Public Class frmUtilities

    ''' <summary>
    ''' Which DMS box receives keypad input: 0 degrees, 1 minutes, 2 seconds. Only the GotFocus
    ''' handlers and the panel-opening code set it, so moving focus to another box redirects the
    ''' keypad.
    ''' </summary>
    Dim DMSBox As Integer = 0
    ''' <summary>
    ''' Target for cDMSGo's result in local mode: 0 writes tLat, 1 writes tLong, and any other value
    ''' writes nothing.
    ''' </summary>
    Dim FromBox As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmUtilities_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gives the conversion panel the form's own background, so it blends in when shown over
        ' the form.
        fLLSPC.BackColor = BackColor
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Places the conversion panel at the top-left and raises it above the form's other
        ' controls.
        fLLSPC.Top = 0
        fLLSPC.Left = 0
        fLLSPC.Visible = True
        fLLSPC.BringToFront()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        fLLSPC.Visible = False
    End Sub

    Private Sub tDeg_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tDeg.GotFocus
        DMSBox = 0
    End Sub

    Private Sub tMin_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tMin.GotFocus
        DMSBox = 1
    End Sub

    Private Sub tSec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tSec.GotFocus
        DMSBox = 2
    End Sub

    ''' <summary>
    ''' With cbDMS checked, opens the keypad panel with empty boxes instead of direct typing.
    ''' gLatLongEntry = 1 makes tDeg_TextChanged advance after two degree digits. Otherwise the soft
    ''' input panel is enabled for ordinary typing.
    ''' </summary>
    Private Sub tLat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tLat.GotFocus
        If cbDMS.Checked Then
            fDMSEntry.Top = 0
            fDMSEntry.Left = 0
            fDMSEntry.Visible = True
            fDMSEntry.BringToFront()
            tDeg.Text = String.Empty
            tMin.Text = String.Empty
            tSec.Text = String.Empty
            tDeg.Focus()
            DMSBox = 0
            FromBox = 0
            gLatLongEntry = 1
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as tLat_GotFocus, but the result targets tLong (FromBox 1), and gLatLongEntry = 2 lets
    ''' the degree box take three digits before advancing.
    ''' </summary>
    Private Sub tLong_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tLong.GotFocus
        If cbDMS.Checked Then
            fDMSEntry.Top = 0
            fDMSEntry.Left = 0
            fDMSEntry.Visible = True
            fDMSEntry.BringToFront()
            tDeg.Text = String.Empty
            tMin.Text = String.Empty
            tSec.Text = String.Empty
            tDeg.Focus()
            DMSBox = 0
            FromBox = 1
            gLatLongEntry = 2
        Else
            InputPanel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' In local mode, Back only hides the panel and leaves tLat/tLong unchanged. In the shared mode
    ''' it sets gTag to "DMSBACK" without writing gDMSReturn, then hides this form and returns to
    ''' formGPSMain.
    ''' </summary>
    Private Sub cDMSBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cDMSBack.Click
        If gTag <> "DMS" Then   'DMS is separate form
            fDMSEntry.Visible = False
        Else
            gTag = "DMSBACK"
            fDMSEntry.Visible = False
            Hide()
            formGPSMain.Show()
            formGPSMain.BringToFront()
        End If
    End Sub

    Private Sub t0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t0.Click
        DMSSelect("0")
    End Sub

    ''' <summary>
    ''' Applies one keypad key to the box chosen by DMSBox: "Clear" empties it and refocuses it,
    ''' "BS" drops its last character, and any other key is appended, so "4" then "5" gives "45".
    ''' Appending fires that box's TextChanged handler, which can move focus to the next box and so
    ''' change DMSBox for the following key. Backspace on an empty box exits without change. A "."
    ''' can be appended repeatedly; only cDMSGo checks the text with IsNumeric.
    ''' </summary>
    Private Sub DMSSelect(ByVal MyKey As String)
        Select Case DMSBox
            Case 0
                If MyKey = "Clear" Then
                    tDeg.Text = String.Empty
                    tDeg.Focus()
                ElseIf MyKey = "BS" Then
                    If Len(tDeg.Text) > 1 Then
                        ' Mid from position 1 with length Len-1 keeps everything but the last
                        ' character, so "12." becomes "12".
                        tDeg.Text = Mid(tDeg.Text, 1, Len(tDeg.Text) - 1)
                    ElseIf Len(tDeg.Text) = 1 Then
                        tDeg.Text = String.Empty
                    Else : Exit Sub
                    End If
                Else
                    tDeg.Text = tDeg.Text & MyKey
                End If
            Case 1
                If MyKey = "Clear" Then
                    tMin.Text = String.Empty
                    tMin.Focus()
                ElseIf MyKey = "BS" Then
                    If Len(tMin.Text) > 1 Then
                        tMin.Text = Mid(tMin.Text, 1, Len(tMin.Text) - 1)
                    ElseIf Len(tMin.Text) = 1 Then
                        tMin.Text = String.Empty
                    Else : Exit Sub
                    End If
                Else
                    tMin.Text = tMin.Text & MyKey
                End If
            Case 2
                If MyKey = "Clear" Then
                    tSec.Text = String.Empty
                    tSec.Focus()
                ElseIf MyKey = "BS" Then
                    ' The seconds branch tests for empty text first; the outcome matches the final
                    ' Else used by the other two boxes.
                    If tSec.Text = String.Empty Then
                        Exit Sub
                    End If
                    If Len(tSec.Text) > 1 Then
                        tSec.Text = Mid(tSec.Text, 1, Len(tSec.Text) - 1)
                    ElseIf Len(tSec.Text) = 1 Then
                        tSec.Text = String.Empty
                    Else : Exit Sub
                    End If
                Else
                    tSec.Text = tSec.Text & MyKey
                End If
        End Select
    End Sub

    Private Sub tDec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDec.Click
        DMSSelect(".")
    End Sub

    Private Sub t1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t1.Click
        DMSSelect("1")
    End Sub

    Private Sub t2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t2.Click
        DMSSelect("2")
    End Sub

    Private Sub t3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t3.Click
        DMSSelect("3")
    End Sub

    Private Sub t4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t4.Click
        DMSSelect("4")
    End Sub

    Private Sub t5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t5.Click
        DMSSelect("5")
    End Sub

    Private Sub t6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t6.Click
        DMSSelect("6")
    End Sub

    Private Sub t7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t7.Click
        DMSSelect("7")
    End Sub

    Private Sub t8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t8.Click
        DMSSelect("8")
    End Sub

    Private Sub t9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t9.Click
        DMSSelect("9")
    End Sub

    Private Sub tClearEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tClearEntry.Click
        DMSSelect("Clear")
    End Sub

    Private Sub tBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tBS.Click
        DMSSelect("BS")
    End Sub

    ''' <summary>
    ''' Any box that is not numeric, including an empty one, is first set to "0". The value is then
    ''' degrees + minutes/60 + seconds/3600, so 45, 30, 36 gives 45 + 0.5 + 0.01 = 45.51. Str puts a
    ''' leading space before positive numbers, which Trim removes. The keypad has no minus key, so
    ''' the result is never negative.
    ''' </summary>
    Private Sub cDMSGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cDMSGo.Click
        Dim myValue As Double
        If gTag <> "DMS" Then   'DMS is separate form
            If Not IsNumeric(tSec.Text) Then tSec.Text = "0"
            If Not IsNumeric(tMin.Text) Then tMin.Text = "0"
            If Not IsNumeric(tDeg.Text) Then tDeg.Text = "0"
            myValue = Val(tSec.Text) / 3600.0#
            myValue = myValue + (Val(tMin.Text) / 60.0#)
            myValue = Val(tDeg.Text) + myValue
            If FromBox = 0 Then
                tLat.Text = Trim(Str(myValue))
            ElseIf FromBox = 1 Then
                tLong.Text = Trim(Str(myValue))
            End If
            fDMSEntry.Visible = False
        Else
            If Not IsNumeric(tSec.Text) Then tSec.Text = "0"
            If Not IsNumeric(tMin.Text) Then tMin.Text = "0"
            If Not IsNumeric(tDeg.Text) Then tDeg.Text = "0"
            myValue = Val(tSec.Text) / 3600.0#
            myValue = myValue + (Val(tMin.Text) / 60.0#)
            myValue = Val(tDeg.Text) + myValue
            gDMSReturn = Trim(Str(myValue))
            fDMSEntry.Visible = False
            gTag = "DMSGO"
            Hide()
            formGPSMain.Show()
            formGPSMain.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Hides the soft keyboard only in typing mode; in DMS mode the keypad panel is used and the
    ''' input panel was never enabled.
    ''' </summary>
    Private Sub tLat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tLat.LostFocus
        If Not cbDMS.Checked Then InputPanel1.Enabled = False
    End Sub

    Private Sub tLong_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tLong.LostFocus
        If Not cbDMS.Checked Then InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' A single handler serves all three grid boxes, so its name reflects only the first of them.
    ''' </summary>
    Private Sub tNorth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tNorth.GotFocus,
    tEast.GotFocus, tElev.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub tEast_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tNorth.LostFocus,
    tEast.LostFocus, tElev.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs the conversion in the direction chosen by the option buttons; if neither is checked,
    ''' nothing happens. In each single-line If, ShowMessage and Exit Sub run together only on the
    ''' failing branch.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim mydLong, mydlat, mydnorth, mydeast As Double
        Dim sTemp, sDeg, sRem As String
        If oLatLong.Checked = True Then
            If tLat.Text = String.Empty Then ShowMessage("Enter a Latitude.", 1) : Exit Sub
            If tLong.Text = String.Empty Then ShowMessage("Enter a Longitude.", 1) : Exit Sub
            ' Chr(176) is the degree sign and Chr(34) the double quote, so 45°30'36" becomes
            ' "45-30-36" before ToDec turns it into a number.
            If InStr(tLat.Text, Chr(176)) > 0 Then
                sTemp = tLat.Text
                sTemp = Replace(sTemp, Chr(176), "-")   'replace the degree symbol with a hyphen.
                sTemp = Replace(sTemp, "'", "-")    'replace the minute symbol with a hyphen.
                sTemp = Replace(sTemp, Chr(34), "")   'replace the quote symbol with empty String.
                tLat.Text = Str(ToDec(sTemp))
            End If
            If InStr(tLong.Text, Chr(176)) > 0 Then
                sTemp = tLong.Text
                sTemp = Replace(sTemp, Chr(176), "-")   'replace the degree symbol with a hyphen.
                sTemp = Replace(sTemp, "'", "-")    'replace the minute symbol with a hyphen.
                sTemp = Replace(sTemp, Chr(34), "")   'replace the quote symbol with empty String.
                tLong.Text = Str(ToDec(sTemp))
            End If
            If IsNumeric(tLat.Text) Then mydlat = CDbl(tLat.Text) Else ShowMessage("Invalid Latitude.", 1) : Exit Sub
            If IsNumeric(tLong.Text) Then mydLong = CDbl(tLong.Text) Else ShowMessage("Invalid Longitude.", 1) : Exit Sub
            afxLng = 5   'number of figures in lat/long (Show 5 figures when main form opens)
            ' The decimal degrees are reformatted through DMS and DMSSymbolsToDec and parsed back
            ' to Double, with IsDDMMSS set before the call. SPCStart therefore receives this
            ' reformatted value rather than the plain decimal degrees.
            sDeg = DMS(mydlat)
            sDeg = DMSSymbolsToDec(sDeg)    'strips out the degree symbol.
            sRem = DMS(mydLong)
            sRem = DMSSymbolsToDec(sRem)    'strips out the degree symbol.
            mydlat = CType(sDeg, Double)  'extract double value from string sDeg.
            mydLong = CType(sRem, Double)   'extract double value from string sRem.
            IsDDMMSS = True
            SPCStart(1, mydlat, mydLong, EngMet)
            ' SPCStart returns nothing directly; its results are read from the shared SPC_n,
            ' SPC_e, SPC_converge and SPC_gsf values.
            tNorth.Text = FIXStr(SPC_n, -3)
            tEast.Text = FIXStr(SPC_e, -3)
            tConverge.Text = FIXStr(SPC_converge, -8)
            tScale.Text = FIXStr(SPC_gsf, -8)
        ElseIf oSPC.Checked = True Then
            If tNorth.Text = String.Empty Then ShowMessage("Enter a Northing.", 1) : Exit Sub
            If tEast.Text = String.Empty Then ShowMessage("Enter an Easting.", 1) : Exit Sub
            If IsNumeric(tNorth.Text) Then mydnorth = CDbl(tNorth.Text) Else ShowMessage("Invalid Northing.", 1) : Exit Sub
            If IsNumeric(tEast.Text) Then mydeast = CDbl(tEast.Text) Else ShowMessage("Invalid Easting.", 1) : Exit Sub
            SPCStart(2, CDbl(mydnorth), CDbl(mydeast), EngMet)
            afxLng = 5   'number of figures in lat/long (Show 5 figures when main form opens)
            tLat.Text = DMS(SPC_lat)
            tLong.Text = DMS(SPC_long)
            tConverge.Text = FIXStr(SPC_converge, -8)
            tScale.Text = FIXStr(SPC_gsf, -8)
        End If
    End Sub

    ''' <summary>
    ''' Advances to minutes after two degree digits for latitude or three for longitude, following
    ''' gLatLongEntry as set when tLat or tLong gained focus.
    ''' </summary>
    Private Sub tDeg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tDeg.TextChanged
        If Len(tDeg.Text) = 2 And gLatLongEntry = 1 Then
            tMin.Focus()
        ElseIf Len(tDeg.Text) = 3 And gLatLongEntry = 2 Then
            tMin.Focus()
        End If
    End Sub

    Private Sub tMin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tMin.TextChanged
        ' Seconds take up to eight characters, leaving room for a decimal part such as "36.12345",
        ' before focus moves to Go.
        If Len(tMin.Text) = 2 Then tSec.Focus()
    End Sub

    Private Sub tSec_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tSec.TextChanged
        If Len(tSec.Text) = 8 Then cDMSGo.Focus()
    End Sub

    ''' <summary>
    ''' Shared mode: each activation with gTag "DMS" reopens the keypad with empty boxes, with the
    ''' degree box active.
    ''' </summary>
    Private Sub frmUtilities_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If gTag = "DMS" Then        'DMS is separate form
            fDMSEntry.Top = 0
            fDMSEntry.Left = 0
            fDMSEntry.Visible = True
            fDMSEntry.BringToFront()
            fDMSEntry.Focus()
            tDeg.Text = String.Empty
            tMin.Text = String.Empty
            tSec.Text = String.Empty
            DMSBox = 0
            FromBox = 0
            tDeg.Focus()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim myRegDelete As Boolean
        Dim myRegAccess As New RegAccess
        ' Clearing means writing an empty string to the "Job" value under "Settings" through
        ' RegAccess; the message appears whatever SetValue returns.
        myRegDelete = myRegAccess.SetValue("Settings", "Job", String.Empty)
        ShowMessage("Registry cleared.", 1)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' LoadDefaults runs, then the user is told it has finished.
        LoadDefaults()
        ShowMessage("Defaults loaded.", 1)
    End Sub

    ''' <summary>
    ''' Whenever this form loses activation, including after Hide, formGPSMain is shown and brought
    ''' forward.
    ''' </summary>
    Private Sub frmUtilities_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    ''' <summary>
    ''' The window's X only hides the form, as on the Pocket PC, so its menu can show it again.
    ''' EndMyApp disposes it.
    ''' </summary>
    Private Sub frmUtilities_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Hide()
    End Sub
End Class
