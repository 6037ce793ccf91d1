Partial Class frmUtilities
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents oLatLong As System.Windows.Forms.RadioButton
    Friend WithEvents oSPC As System.Windows.Forms.RadioButton
    Friend WithEvents tLat As System.Windows.Forms.TextBox
    Friend WithEvents tLong As System.Windows.Forms.TextBox
    Friend WithEvents tNorth As System.Windows.Forms.TextBox
    Friend WithEvents tEast As System.Windows.Forms.TextBox
    Friend WithEvents tElev As System.Windows.Forms.TextBox
    Friend WithEvents tConverge As System.Windows.Forms.TextBox
    Friend WithEvents tScale As System.Windows.Forms.TextBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents fLLSPC As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents fDMSEntry As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents tBS As System.Windows.Forms.Button
    Friend WithEvents tClearEntry As System.Windows.Forms.Button
    Friend WithEvents t9 As System.Windows.Forms.Button
    Friend WithEvents t8 As System.Windows.Forms.Button
    Friend WithEvents t7 As System.Windows.Forms.Button
    Friend WithEvents tDec As System.Windows.Forms.Button
    Friend WithEvents t6 As System.Windows.Forms.Button
    Friend WithEvents t5 As System.Windows.Forms.Button
    Friend WithEvents t4 As System.Windows.Forms.Button
    Friend WithEvents t0 As System.Windows.Forms.Button
    Friend WithEvents t3 As System.Windows.Forms.Button
    Friend WithEvents t2 As System.Windows.Forms.Button
    Friend WithEvents t1 As System.Windows.Forms.Button
    Friend WithEvents cDMSGo As System.Windows.Forms.Button
    Friend WithEvents cDMSBack As System.Windows.Forms.Button
    Friend WithEvents tSec As System.Windows.Forms.TextBox
    Friend WithEvents tMin As System.Windows.Forms.TextBox
    Friend WithEvents tDeg As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDMS As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUtilities))
        Me.fLLSPC = New OpenNETCF.Windows.Forms.GroupBox
        Me.cbDMS = New System.Windows.Forms.CheckBox
        Me.tScale = New System.Windows.Forms.TextBox
        Me.tConverge = New System.Windows.Forms.TextBox
        Me.tElev = New System.Windows.Forms.TextBox
        Me.tEast = New System.Windows.Forms.TextBox
        Me.tNorth = New System.Windows.Forms.TextBox
        Me.tLong = New System.Windows.Forms.TextBox
        Me.tLat = New System.Windows.Forms.TextBox
        Me.oSPC = New System.Windows.Forms.RadioButton
        Me.oLatLong = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.fDMSEntry = New OpenNETCF.Windows.Forms.GroupBox
        Me.tBS = New System.Windows.Forms.Button
        Me.tClearEntry = New System.Windows.Forms.Button
        Me.t9 = New System.Windows.Forms.Button
        Me.t8 = New System.Windows.Forms.Button
        Me.t7 = New System.Windows.Forms.Button
        Me.t6 = New System.Windows.Forms.Button
        Me.t5 = New System.Windows.Forms.Button
        Me.t4 = New System.Windows.Forms.Button
        Me.tDec = New System.Windows.Forms.Button
        Me.t0 = New System.Windows.Forms.Button
        Me.t3 = New System.Windows.Forms.Button
        Me.t2 = New System.Windows.Forms.Button
        Me.t1 = New System.Windows.Forms.Button
        Me.cDMSGo = New System.Windows.Forms.Button
        Me.cDMSBack = New System.Windows.Forms.Button
        Me.tSec = New System.Windows.Forms.TextBox
        Me.tMin = New System.Windows.Forms.TextBox
        Me.tDeg = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        '
        'fLLSPC
        '
        Me.fLLSPC.Controls.Add(Me.cbDMS)
        Me.fLLSPC.Controls.Add(Me.tScale)
        Me.fLLSPC.Controls.Add(Me.tConverge)
        Me.fLLSPC.Controls.Add(Me.tElev)
        Me.fLLSPC.Controls.Add(Me.tEast)
        Me.fLLSPC.Controls.Add(Me.tNorth)
        Me.fLLSPC.Controls.Add(Me.tLong)
        Me.fLLSPC.Controls.Add(Me.tLat)
        Me.fLLSPC.Controls.Add(Me.oSPC)
        Me.fLLSPC.Controls.Add(Me.oLatLong)
        Me.fLLSPC.Controls.Add(Me.Label7)
        Me.fLLSPC.Controls.Add(Me.Label6)
        Me.fLLSPC.Controls.Add(Me.Label5)
        Me.fLLSPC.Controls.Add(Me.Label4)
        Me.fLLSPC.Controls.Add(Me.Label3)
        Me.fLLSPC.Controls.Add(Me.Label2)
        Me.fLLSPC.Controls.Add(Me.Label1)
        Me.fLLSPC.Controls.Add(Me.Button3)
        Me.fLLSPC.Controls.Add(Me.Button2)
        Me.fLLSPC.Location = New System.Drawing.Point(200, 32)
        Me.fLLSPC.Size = New System.Drawing.Size(232, 248)
        Me.fLLSPC.Text = "Lat/Long<-->SPC"
        Me.fLLSPC.Visible = False
        '
        'cbDMS
        '
        Me.cbDMS.Checked = True
        Me.cbDMS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbDMS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cbDMS.Location = New System.Drawing.Point(136, 184)
        Me.cbDMS.Size = New System.Drawing.Size(88, 16)
        Me.cbDMS.Text = "DMS Entry"
        '
        'tScale
        '
        Me.tScale.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tScale.Location = New System.Drawing.Point(80, 160)
        Me.tScale.Size = New System.Drawing.Size(136, 22)
        Me.tScale.Text = ""
        '
        'tConverge
        '
        Me.tConverge.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tConverge.Location = New System.Drawing.Point(80, 136)
        Me.tConverge.Size = New System.Drawing.Size(136, 22)
        Me.tConverge.Text = ""
        '
        'tElev
        '
        Me.tElev.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tElev.Location = New System.Drawing.Point(80, 112)
        Me.tElev.Size = New System.Drawing.Size(136, 22)
        Me.tElev.Text = "0"
        Me.tElev.Visible = False
        '
        'tEast
        '
        Me.tEast.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tEast.Location = New System.Drawing.Point(80, 88)
        Me.tEast.Size = New System.Drawing.Size(136, 22)
        Me.tEast.Text = ""
        '
        'tNorth
        '
        Me.tNorth.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tNorth.Location = New System.Drawing.Point(80, 64)
        Me.tNorth.Size = New System.Drawing.Size(136, 22)
        Me.tNorth.Text = ""
        '
        'tLong
        '
        Me.tLong.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tLong.Location = New System.Drawing.Point(80, 40)
        Me.tLong.Size = New System.Drawing.Size(136, 22)
        Me.tLong.Text = ""
        '
        'tLat
        '
        Me.tLat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tLat.Location = New System.Drawing.Point(80, 16)
        Me.tLat.Size = New System.Drawing.Size(136, 22)
        Me.tLat.Text = ""
        '
        'oSPC
        '
        Me.oSPC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oSPC.Location = New System.Drawing.Point(8, 200)
        Me.oSPC.Size = New System.Drawing.Size(128, 16)
        Me.oSPC.Text = "SPC to Lat/Long"
        '
        'oLatLong
        '
        Me.oLatLong.Checked = True
        Me.oLatLong.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oLatLong.Location = New System.Drawing.Point(8, 184)
        Me.oLatLong.Size = New System.Drawing.Size(128, 16)
        Me.oLatLong.Text = "Lat/Long to SPC"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(8, 160)
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.Text = "Scale"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(8, 136)
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.Text = "Converge"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(8, 112)
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.Text = "Elevation"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(8, 88)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "Easting"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.Text = "Northing"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "Longitude"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.Text = "Latitude"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.Location = New System.Drawing.Point(128, 216)
        Me.Button3.Size = New System.Drawing.Size(56, 24)
        Me.Button3.Text = "Go"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(56, 216)
        Me.Button2.Size = New System.Drawing.Size(56, 24)
        Me.Button2.Text = "Exit"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(56, 8)
        Me.Button1.Size = New System.Drawing.Size(128, 32)
        Me.Button1.Text = "Lat/Long<->SPC"
        '
        'fDMSEntry
        '
        Me.fDMSEntry.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.fDMSEntry.Controls.Add(Me.tBS)
        Me.fDMSEntry.Controls.Add(Me.tClearEntry)
        Me.fDMSEntry.Controls.Add(Me.t9)
        Me.fDMSEntry.Controls.Add(Me.t8)
        Me.fDMSEntry.Controls.Add(Me.t7)
        Me.fDMSEntry.Controls.Add(Me.t6)
        Me.fDMSEntry.Controls.Add(Me.t5)
        Me.fDMSEntry.Controls.Add(Me.t4)
        Me.fDMSEntry.Controls.Add(Me.tDec)
        Me.fDMSEntry.Controls.Add(Me.t0)
        Me.fDMSEntry.Controls.Add(Me.t3)
        Me.fDMSEntry.Controls.Add(Me.t2)
        Me.fDMSEntry.Controls.Add(Me.t1)
        Me.fDMSEntry.Controls.Add(Me.cDMSGo)
        Me.fDMSEntry.Controls.Add(Me.cDMSBack)
        Me.fDMSEntry.Controls.Add(Me.tSec)
        Me.fDMSEntry.Controls.Add(Me.tMin)
        Me.fDMSEntry.Controls.Add(Me.tDeg)
        Me.fDMSEntry.Controls.Add(Me.Label10)
        Me.fDMSEntry.Controls.Add(Me.Label9)
        Me.fDMSEntry.Controls.Add(Me.Label8)
        Me.fDMSEntry.Location = New System.Drawing.Point(0, 240)
        Me.fDMSEntry.Size = New System.Drawing.Size(240, 256)
        Me.fDMSEntry.Text = "DMS to Decimal"
        Me.fDMSEntry.Visible = False
        '
        'tBS
        '
        Me.tBS.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.tBS.Location = New System.Drawing.Point(184, 160)
        Me.tBS.Size = New System.Drawing.Size(40, 24)
        Me.tBS.Text = "<-"
        '
        'tClearEntry
        '
        Me.tClearEntry.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.tClearEntry.Location = New System.Drawing.Point(184, 192)
        Me.tClearEntry.Size = New System.Drawing.Size(40, 24)
        Me.tClearEntry.Text = "CE"
        '
        't9
        '
        Me.t9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t9.Location = New System.Drawing.Point(152, 96)
        Me.t9.Size = New System.Drawing.Size(24, 24)
        Me.t9.Text = "9"
        '
        't8
        '
        Me.t8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t8.Location = New System.Drawing.Point(112, 96)
        Me.t8.Size = New System.Drawing.Size(24, 24)
        Me.t8.Text = "8"
        '
        't7
        '
        Me.t7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t7.Location = New System.Drawing.Point(72, 96)
        Me.t7.Size = New System.Drawing.Size(24, 24)
        Me.t7.Text = "7"
        '
        't6
        '
        Me.t6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t6.Location = New System.Drawing.Point(152, 128)
        Me.t6.Size = New System.Drawing.Size(24, 24)
        Me.t6.Text = "6"
        '
        't5
        '
        Me.t5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t5.Location = New System.Drawing.Point(112, 128)
        Me.t5.Size = New System.Drawing.Size(24, 24)
        Me.t5.Text = "5"
        '
        't4
        '
        Me.t4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t4.Location = New System.Drawing.Point(72, 128)
        Me.t4.Size = New System.Drawing.Size(24, 24)
        Me.t4.Text = "4"
        '
        'tDec
        '
        Me.tDec.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.tDec.Location = New System.Drawing.Point(112, 192)
        Me.tDec.Size = New System.Drawing.Size(24, 24)
        Me.tDec.Text = "."
        '
        't0
        '
        Me.t0.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t0.Location = New System.Drawing.Point(72, 192)
        Me.t0.Size = New System.Drawing.Size(24, 24)
        Me.t0.Text = "0"
        '
        't3
        '
        Me.t3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t3.Location = New System.Drawing.Point(152, 160)
        Me.t3.Size = New System.Drawing.Size(24, 24)
        Me.t3.Text = "3"
        '
        't2
        '
        Me.t2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t2.Location = New System.Drawing.Point(112, 160)
        Me.t2.Size = New System.Drawing.Size(24, 24)
        Me.t2.Text = "2"
        '
        't1
        '
        Me.t1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.t1.Location = New System.Drawing.Point(72, 160)
        Me.t1.Size = New System.Drawing.Size(24, 24)
        Me.t1.Text = "1"
        '
        'cDMSGo
        '
        Me.cDMSGo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cDMSGo.Location = New System.Drawing.Point(136, 224)
        Me.cDMSGo.Size = New System.Drawing.Size(72, 24)
        Me.cDMSGo.Text = "Go"
        '
        'cDMSBack
        '
        Me.cDMSBack.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cDMSBack.Location = New System.Drawing.Point(40, 224)
        Me.cDMSBack.Size = New System.Drawing.Size(72, 24)
        Me.cDMSBack.Text = "Back"
        '
        'tSec
        '
        Me.tSec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tSec.Location = New System.Drawing.Point(144, 72)
        Me.tSec.Size = New System.Drawing.Size(88, 22)
        Me.tSec.Text = ""
        '
        'tMin
        '
        Me.tMin.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tMin.Location = New System.Drawing.Point(144, 48)
        Me.tMin.Size = New System.Drawing.Size(48, 22)
        Me.tMin.Text = ""
        '
        'tDeg
        '
        Me.tDeg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tDeg.Location = New System.Drawing.Point(144, 24)
        Me.tDeg.Size = New System.Drawing.Size(48, 22)
        Me.tDeg.Text = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(8, 74)
        Me.Label10.Size = New System.Drawing.Size(128, 16)
        Me.Label10.Text = "Seconds (SS.sssss)"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(8, 50)
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.Text = "Minutes"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(8, 26)
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.Text = "Degrees"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.Location = New System.Drawing.Point(56, 48)
        Me.Button4.Size = New System.Drawing.Size(128, 32)
        Me.Button4.Text = "Clear Job Registry"
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button5.Location = New System.Drawing.Point(56, 88)
        Me.Button5.Size = New System.Drawing.Size(128, 32)
        Me.Button5.Text = "Load Defaults.txt"
        '
        'frmUtilities
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.fLLSPC)
        Me.Controls.Add(Me.fDMSEntry)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "Utilities"

    End Sub

End Class
