#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Math

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
