' Orders DataRow objects by the text in one column, for any sort that takes a non-generic
' IComparer. The column index and direction are fixed by the constructor and never change.
Namespace DataRowSorting
Friend Class DataRowComparer
    Implements IComparer

    Private _SortDirection As System.ComponentModel.ListSortDirection
    Private _SortColumnIndex As Integer

    Sub New(cini As Integer, dir As System.ComponentModel.ListSortDirection)
        _SortColumnIndex = cini
        _SortDirection = dir
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim result As Integer
        Dim fileA, fileB As System.Data.DataRow
        fileA = CType(x, System.Data.DataRow)
        fileB = CType(y, System.Data.DataRow)
        ' Both cells are compared as strings with String.Compare, so numbers order as text ("10"
        ' before "9"). For Descending the sign flips, so a negative result becomes positive and
        ' the row order reverses.
        result = (String.Compare(fileA.Item(_SortColumnIndex).ToString(), fileB.Item(_SortColumnIndex).ToString()) * (If(_SortDirection = System.ComponentModel.ListSortDirection.Ascending, 1, -1)))

        Return result
    End Function

End Class
End Namespace
