' Declares a nested delegate type in the partial user control for Subs that take no arguments.
Imports System.Windows.Forms.DataVisualization.Charting
Imports MySql.Data.MySqlClient
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel
Imports System.Math
Imports Validator
Namespace App.DataBrowser
Partial Friend Class DataBrowserControl
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Friend access limits this delegate type to code in the same assembly.
  ''' </summary>
  Friend Delegate Sub Callback()

End Class
End Namespace
