Namespace App.Models2
''' <summary>
''' One row of the lookup picker's table: the row number and three text columns. The picker leaves
''' the chosen row in aj.AppContext.CurrentSession; an empty Suffix means nothing was chosen.
''' </summary>
Friend Class SessionState
    Public Counter As Long = 0
    Public Header As String = ""
    Public Footer As String = ""
    Public Suffix As String = ""
End Class
End Namespace
