' Holds three public Double fields, all starting at zero, which callers read and assign directly.
Imports NPOI.HPSF
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.POIFS
Imports NPOI.Util


Namespace App.Lifecycle
Friend Class StartupSequence

    Public Sub New()

    End Sub

    Public LastSeconds As Double = 0
    Public PreviousSeconds As Double = 0
    Public CurrentSeconds As Double = 0
End Class
End Namespace
