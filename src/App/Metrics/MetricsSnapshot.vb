' Plain container of one Long counter and five Double values, all zero until callers assign them.
Namespace App.Metrics
Friend Class MetricsSnapshot

    Public Sub New()
    End Sub

    Public Counter As Long = 0
    Public Ratio As Double = 0
    Public Weight As Double = 0
    Public Offset As Double = 0
    Public Scale As Double = 0
    Public Threshold As Double = 0
End Class
End Namespace
