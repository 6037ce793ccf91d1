Partial Public Class frmViewPoints
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewPoints))
        Me.cFirst = New System.Windows.Forms.Button()
        Me.cBack = New System.Windows.Forms.Button()
        Me.cNext = New System.Windows.Forms.Button()
        Me.cLast = New System.Windows.Forms.Button()
        Me.cSearch = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Coordinates = New System.Windows.Forms.TabPage()
        Me.cbDeleted = New System.Windows.Forms.CheckBox()
        Me.LTotalRecords = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tAutoNum = New System.Windows.Forms.TextBox()
        Me.tElev = New System.Windows.Forms.TextBox()
        Me.tLong = New System.Windows.Forms.TextBox()
        Me.tLat = New System.Windows.Forms.TextBox()
        Me.tEast = New System.Windows.Forms.TextBox()
        Me.tNorth = New System.Windows.Forms.TextBox()
        Me.tName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Image = New System.Windows.Forms.TabPage()
        Me.cbWaypoint = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tLayer = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tUnits = New System.Windows.Forms.TextBox()
        Me.tTapE = New System.Windows.Forms.TextBox()
        Me.tTapN = New System.Windows.Forms.TextBox()
        Me.tAtt = New System.Windows.Forms.TextBox()
        Me.tFCode = New System.Windows.Forms.TextBox()
        Me.tSlice = New System.Windows.Forms.TextBox()
        Me.tQuad = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel()
        '
        'cFirst
        '
        Me.cFirst.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cFirst.Location = New System.Drawing.Point(4, 248)
        Me.cFirst.Size = New System.Drawing.Size(40, 18)
        Me.cFirst.Text = "<<"
        '
        'cBack
        '
        Me.cBack.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cBack.Location = New System.Drawing.Point(52, 248)
        Me.cBack.Size = New System.Drawing.Size(40, 18)
        Me.cBack.Text = "<"
        '
        'cNext
        '
        Me.cNext.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cNext.Location = New System.Drawing.Point(100, 248)
        Me.cNext.Size = New System.Drawing.Size(40, 18)
        Me.cNext.Text = ">"
        '
        'cLast
        '
        Me.cLast.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cLast.Location = New System.Drawing.Point(148, 248)
        Me.cLast.Size = New System.Drawing.Size(40, 18)
        Me.cLast.Text = ">>"
        '
        'cSearch
        '
        Me.cSearch.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cSearch.Location = New System.Drawing.Point(196, 248)
        Me.cSearch.Size = New System.Drawing.Size(40, 20)
        Me.cSearch.Text = "?"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Coordinates)
        Me.TabControl1.Controls.Add(Me.Image)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 240)
        '
        'Coordinates
        '
        Me.Coordinates.Controls.Add(Me.cbDeleted)
        Me.Coordinates.Controls.Add(Me.LTotalRecords)
        Me.Coordinates.Controls.Add(Me.Label7)
        Me.Coordinates.Controls.Add(Me.Label6)
        Me.Coordinates.Controls.Add(Me.Label5)
        Me.Coordinates.Controls.Add(Me.Label4)
        Me.Coordinates.Controls.Add(Me.Label3)
        Me.Coordinates.Controls.Add(Me.Label2)
        Me.Coordinates.Controls.Add(Me.tAutoNum)
        Me.Coordinates.Controls.Add(Me.tElev)
        Me.Coordinates.Controls.Add(Me.tLong)
        Me.Coordinates.Controls.Add(Me.tLat)
        Me.Coordinates.Controls.Add(Me.tEast)
        Me.Coordinates.Controls.Add(Me.tNorth)
        Me.Coordinates.Controls.Add(Me.tName)
        Me.Coordinates.Controls.Add(Me.Label1)
        Me.Coordinates.Location = New System.Drawing.Point(4, 4)
        Me.Coordinates.Size = New System.Drawing.Size(232, 214)
        Me.Coordinates.Text = "Coordinates"
        '
        'cbDeleted
        '
        Me.cbDeleted.Enabled = False
        Me.cbDeleted.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cbDeleted.Location = New System.Drawing.Point(8, 176)
        Me.cbDeleted.Size = New System.Drawing.Size(72, 16)
        Me.cbDeleted.Text = "Deleted"
        '
        'LTotalRecords
        '
        Me.LTotalRecords.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.LTotalRecords.Location = New System.Drawing.Point(16, 192)
        Me.LTotalRecords.Size = New System.Drawing.Size(200, 16)
        Me.LTotalRecords.Text = "Total Records"
        Me.LTotalRecords.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(8, 155)
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.Text = "Auto#"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(8, 132)
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.Text = "Elev"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(8, 108)
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.Text = "Long"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(8, 85)
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.Text = "Lat"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 60)
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.Text = "East"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 35)
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.Text = "North"
        '
        'tAutoNum
        '
        Me.tAutoNum.Enabled = False
        Me.tAutoNum.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tAutoNum.Location = New System.Drawing.Point(64, 152)
        Me.tAutoNum.Size = New System.Drawing.Size(160, 22)
        Me.tAutoNum.Text = ""
        Me.tAutoNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tElev
        '
        Me.tElev.Enabled = False
        Me.tElev.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tElev.Location = New System.Drawing.Point(64, 128)
        Me.tElev.Size = New System.Drawing.Size(160, 22)
        Me.tElev.Text = ""
        Me.tElev.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tLong
        '
        Me.tLong.Enabled = False
        Me.tLong.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tLong.Location = New System.Drawing.Point(64, 104)
        Me.tLong.Size = New System.Drawing.Size(160, 22)
        Me.tLong.Text = ""
        Me.tLong.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tLat
        '
        Me.tLat.Enabled = False
        Me.tLat.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tLat.Location = New System.Drawing.Point(64, 80)
        Me.tLat.Size = New System.Drawing.Size(160, 22)
        Me.tLat.Text = ""
        Me.tLat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tEast
        '
        Me.tEast.Enabled = False
        Me.tEast.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tEast.Location = New System.Drawing.Point(64, 56)
        Me.tEast.Size = New System.Drawing.Size(160, 22)
        Me.tEast.Text = ""
        Me.tEast.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tNorth
        '
        Me.tNorth.Enabled = False
        Me.tNorth.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tNorth.Location = New System.Drawing.Point(64, 32)
        Me.tNorth.Size = New System.Drawing.Size(160, 22)
        Me.tNorth.Text = ""
        Me.tNorth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tName
        '
        Me.tName.Enabled = False
        Me.tName.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tName.Location = New System.Drawing.Point(64, 8)
        Me.tName.Size = New System.Drawing.Size(160, 22)
        Me.tName.Text = ""
        Me.tName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.Text = "Name"
        '
        'Image
        '
        Me.Image.Controls.Add(Me.cbWaypoint)
        Me.Image.Controls.Add(Me.Label15)
        Me.Image.Controls.Add(Me.tLayer)
        Me.Image.Controls.Add(Me.Label8)
        Me.Image.Controls.Add(Me.Label9)
        Me.Image.Controls.Add(Me.Label10)
        Me.Image.Controls.Add(Me.Label11)
        Me.Image.Controls.Add(Me.Label12)
        Me.Image.Controls.Add(Me.Label13)
        Me.Image.Controls.Add(Me.tUnits)
        Me.Image.Controls.Add(Me.tTapE)
        Me.Image.Controls.Add(Me.tTapN)
        Me.Image.Controls.Add(Me.tAtt)
        Me.Image.Controls.Add(Me.tFCode)
        Me.Image.Controls.Add(Me.tSlice)
        Me.Image.Controls.Add(Me.tQuad)
        Me.Image.Controls.Add(Me.Label14)
        Me.Image.Location = New System.Drawing.Point(4, 4)
        Me.Image.Size = New System.Drawing.Size(232, 214)
        Me.Image.Text = "Image"
        '
        'cbWaypoint
        '
        Me.cbWaypoint.Enabled = False
        Me.cbWaypoint.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.cbWaypoint.Location = New System.Drawing.Point(120, 182)
        Me.cbWaypoint.Size = New System.Drawing.Size(96, 16)
        Me.cbWaypoint.Text = "Waypoint"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(8, 183)
        Me.Label15.Size = New System.Drawing.Size(48, 16)
        Me.Label15.Text = "Layer"
        '
        'tLayer
        '
        Me.tLayer.Enabled = False
        Me.tLayer.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tLayer.Location = New System.Drawing.Point(64, 180)
        Me.tLayer.Size = New System.Drawing.Size(40, 22)
        Me.tLayer.Text = ""
        Me.tLayer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(8, 160)
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.Text = "Units"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(8, 135)
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.Text = "'Tap E'"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(8, 110)
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.Text = "'Tap N'"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(8, 85)
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.Text = "Attr"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(8, 60)
        Me.Label12.Size = New System.Drawing.Size(48, 16)
        Me.Label12.Text = "FCode"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(8, 35)
        Me.Label13.Size = New System.Drawing.Size(48, 16)
        Me.Label13.Text = "Slice"
        '
        'tUnits
        '
        Me.tUnits.Enabled = False
        Me.tUnits.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tUnits.Location = New System.Drawing.Point(64, 152)
        Me.tUnits.Size = New System.Drawing.Size(160, 22)
        Me.tUnits.Text = ""
        Me.tUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tTapE
        '
        Me.tTapE.Enabled = False
        Me.tTapE.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tTapE.Location = New System.Drawing.Point(64, 128)
        Me.tTapE.Size = New System.Drawing.Size(160, 22)
        Me.tTapE.Text = ""
        Me.tTapE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tTapN
        '
        Me.tTapN.Enabled = False
        Me.tTapN.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tTapN.Location = New System.Drawing.Point(64, 104)
        Me.tTapN.Size = New System.Drawing.Size(160, 22)
        Me.tTapN.Text = ""
        Me.tTapN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tAtt
        '
        Me.tAtt.Enabled = False
        Me.tAtt.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tAtt.Location = New System.Drawing.Point(64, 80)
        Me.tAtt.Size = New System.Drawing.Size(160, 22)
        Me.tAtt.Text = ""
        Me.tAtt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tFCode
        '
        Me.tFCode.Enabled = False
        Me.tFCode.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tFCode.Location = New System.Drawing.Point(64, 56)
        Me.tFCode.Size = New System.Drawing.Size(160, 22)
        Me.tFCode.Text = ""
        Me.tFCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tSlice
        '
        Me.tSlice.Enabled = False
        Me.tSlice.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tSlice.Location = New System.Drawing.Point(64, 32)
        Me.tSlice.Size = New System.Drawing.Size(160, 22)
        Me.tSlice.Text = ""
        Me.tSlice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tQuad
        '
        Me.tQuad.Enabled = False
        Me.tQuad.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.tQuad.Location = New System.Drawing.Point(64, 8)
        Me.tQuad.Size = New System.Drawing.Size(160, 22)
        Me.tQuad.Text = ""
        Me.tQuad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(8, 8)
        Me.Label14.Size = New System.Drawing.Size(48, 16)
        Me.Label14.Text = "Quad"
        '
        'frmViewPoints
        '
        Me.BackColor = System.Drawing.Color.Aqua
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cSearch)
        Me.Controls.Add(Me.cLast)
        Me.Controls.Add(Me.cNext)
        Me.Controls.Add(Me.cBack)
        Me.Controls.Add(Me.cFirst)
        Me.Font = New System.Drawing.Font("Tahoma", 9, System.Drawing.FontStyle.Bold)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "View Points"

    End Sub
    Friend WithEvents cFirst As System.Windows.Forms.Button
    Friend WithEvents cBack As System.Windows.Forms.Button
    Friend WithEvents cNext As System.Windows.Forms.Button
    Friend WithEvents cLast As System.Windows.Forms.Button
    Friend WithEvents cSearch As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Coordinates As System.Windows.Forms.TabPage
    Friend WithEvents tName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tNorth As System.Windows.Forms.TextBox
    Friend WithEvents tEast As System.Windows.Forms.TextBox
    Friend WithEvents tLat As System.Windows.Forms.TextBox
    Friend WithEvents tLong As System.Windows.Forms.TextBox
    Friend WithEvents tElev As System.Windows.Forms.TextBox
    Friend WithEvents tAutoNum As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tUnits As System.Windows.Forms.TextBox
    Friend WithEvents tTapE As System.Windows.Forms.TextBox
    Friend WithEvents tTapN As System.Windows.Forms.TextBox
    Friend WithEvents tAtt As System.Windows.Forms.TextBox
    Friend WithEvents tFCode As System.Windows.Forms.TextBox
    Friend WithEvents tSlice As System.Windows.Forms.TextBox
    Friend WithEvents tQuad As System.Windows.Forms.TextBox
    Friend WithEvents tLayer As System.Windows.Forms.TextBox
    Friend WithEvents Image As System.Windows.Forms.TabPage
    Friend WithEvents cbWaypoint As System.Windows.Forms.CheckBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents LTotalRecords As System.Windows.Forms.Label
    Friend WithEvents cbDeleted As System.Windows.Forms.CheckBox
End Class
