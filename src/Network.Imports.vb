#Region " Imports "

Imports System.Windows.Forms
Imports System
Imports System.ComponentModel.Design
Imports Microsoft.Win32
Imports System.Data.DataSet
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Drawing.Printing

#End Region

Partial Public Class Network : Inherits System.Windows.Forms.Form

End Class
