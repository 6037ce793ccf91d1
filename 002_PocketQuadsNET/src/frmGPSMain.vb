Option Strict Off
Option Explicit On
Imports OpenNETCF.Drawing
Imports System.Math
Imports System.IO 'note: required for file/folder operations
Imports PQ
Imports System.Data 'note: required for datatable
Imports System.Xml 'note: required for xml files

Partial Public Class frmGPSMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The toolbar sits at the foot of the window, as on the Pocket PC, where the overview and the
        ' other panels at the top of the map leave it free.
        Me.ToolBar1.Dock = DockStyle.Bottom
    End Sub

#End Region

End Class
