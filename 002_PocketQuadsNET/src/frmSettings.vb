''' <summary>
''' Settings form that edits shared program values: the GPS refresh interval, EngMet through Combo3,
''' the Combo2 projection choice, and an AutoQuadLoad flag kept in the registry. Activated copies
''' EngMet into Combo3 while bCombo3Skip mutes the change handler, so only user picks write EngMet
''' back and clear CurrentQuad. Load starts Timer1, whose single tick reads the registry flag into
''' cbAutoLoad, and clicks on that box write it back. Losing activation stores defaults and brings
''' the main GPS form forward.
''' </summary>
Public Class frmSettings

    ''' <summary>
    ''' True only while Activated sets Combo3 itself, so Combo3_SelectedIndexChanged ignores those
    ''' changes.
    ''' </summary>
    Dim bCombo3Skip As Boolean
    Dim IsLoading As Boolean = False

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The input panel is enabled only while the tap radius box has focus.
    ''' </summary>
    Private Sub tScreenTapRad_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tScreenTapRad.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub tScreenTapRad_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tScreenTapRad.LostFocus
        InputPanel1.Enabled = False
    End Sub

    Private Sub cRefreshRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRefreshRate.Click
        Dim sStr As String
        Dim dRate As Double

        ' The default shows the current interval in seconds, e.g. 1500 ms shows as 1.5.
        sStr = InputBox("Position Refresh Rate (sec's)", "Pocket Quads", Str(GPSTimerRefresh / 1000))

        ' AndAlso keeps CDbl from seeing non-numeric text; a cancelled box returns an empty
        ' string, which fails IsNumeric and changes nothing.
        If IsNumeric(sStr) AndAlso CDbl(sStr) * 1000 >= 1 Then
            dRate = CDbl(sStr)
            ' Rates above 10 seconds are capped, and rates under 1 ms are refused like text. For
            ' example, entering 2.5 gives an interval of 2500 ms.
            If (dRate > 10) Then dRate = 10

            ' The live timer and the stored value are set together so they stay equal.
            formGPS.GPSTimer.Interval = (CInt(dRate * 1000))
            Pocket_Quads.NET.GPSTimerRefresh = dRate * 1000
        End If

    End Sub

    Private Sub frmSettings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        bCombo3Skip = True
        ' EngMet 1 to 3 map to indexes 0 to 2; any other value shows index 0.
        Select Case EngMet
            Case 1
                Combo3.SelectedIndex = 0
            Case 2
                Combo3.SelectedIndex = 1
            Case 3
                Combo3.SelectedIndex = 2
            Case Else
                Combo3.SelectedIndex = 0
        End Select
        bCombo3Skip = False
    End Sub

    Private Sub Combo3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo3.SelectedIndexChanged
        If bCombo3Skip = False Then
            CurrentQuad = ""

            Select Case Combo3.SelectedIndex
                Case 0
                    Pocket_Quads.NET.EngMet = 1
                Case 1
                    Pocket_Quads.NET.EngMet = 2
                Case 2
                    Pocket_Quads.NET.EngMet = 3
            End Select
        End If
    End Sub

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With EngMet 0, setting index 1 raises the change handler while bCombo3Skip is False, so
        ' EngMet becomes 2 and CurrentQuad is cleared.
        If EngMet = 0 Then
            Combo3.SelectedIndex = 1
        End If

        Timer1.Enabled = True

    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo2.SelectedIndexChanged
        modSPCProj.SPC_Select(Combo2.SelectedIndex)

    End Sub

    Private Sub frmSettings_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        modDefaults.StoreDefaults()
        formGPSMain.Show()
        formGPSMain.BringToFront()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Disabled first so the registry read runs only once per load.
        Timer1.Enabled = False

        Dim Reg As RegAccess = New RegAccess()
        Dim bKeyRead As Boolean
        Dim sAutoQuad As String = Nothing

        bKeyRead = Reg.GetValue("Settings", "AutoQuadLoad", sAutoQuad)
        ' A missing key leaves the box as designed; any stored text other than "False" checks it.
        If bKeyRead = True Then
            If sAutoQuad = "False" Then
                cbAutoLoad.Checked = False
            Else
                cbAutoLoad.Checked = True
            End If
        End If

    End Sub

    Private Sub cbAutoLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoLoad.Click
        Dim Reg As RegAccess = New RegAccess

        If cbAutoLoad.Checked = False Then
            ' Written as the strings "True" and "False" that Timer1_Tick compares against.
            Reg.SetValue("Settings", "AutoQuadLoad", "False")

        Else
            Reg.SetValue("Settings", "AutoQuadLoad", "True")
        End If

    End Sub

    ''' <summary>
    ''' The window's X only hides the form, as on the Pocket PC, so its menu can show it again.
    ''' EndMyApp disposes it.
    ''' </summary>
    Private Sub frmSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling keeps the form from being disposed.
        e.Cancel = True
        Hide()
    End Sub
End Class
