Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe
Imports System.Data.SqlClient

Imports DaltaDex.ASprite

Imports System.Drawing
Imports System.Windows.Forms

Imports System.IO.Ports
Imports Microsoft.VisualBasic

Imports Microsoft.WindowsCE.Forms

Imports System.Data.Common

Imports GpsToolsNETcf
Imports System.Math


Partial Public Class frmGPSMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


#End Region

End Class
