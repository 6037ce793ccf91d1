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

#End Region

End Class
