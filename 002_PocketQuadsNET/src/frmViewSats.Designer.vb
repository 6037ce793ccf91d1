Partial Public Class frmViewSats
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents LSats As System.Windows.Forms.Label
    Friend WithEvents Game1 As DaltaDex.ASprite.GameWindow
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewSats))
        Me.LSats = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.LSats.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LSats.Location = New System.Drawing.Point(8, 232)
        Me.LSats.Size = New System.Drawing.Size(160, 32)
        Me.LSats.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(176, 232)
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.Text = "Data"
        Me.BackColor = System.Drawing.Color.Magenta
        Me.ClientSize = New System.Drawing.Size(234, 270)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LSats)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "Pocket Quads.NET"

    End Sub

End Class
