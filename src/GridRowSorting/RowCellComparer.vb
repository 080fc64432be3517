' Orders grid rows of type DataItemRow by the text of one cell, for any sort that takes a
' non-generic IComparer. The column index and direction are set once by the constructor.
Namespace GridRowSorting
Friend Class RowCellComparer
    Implements IComparer

    Private _SortDirection As System.ComponentModel.ListSortDirection
    Private _SortColumnIndex As Integer

    Sub New(cini As Integer, dir As System.ComponentModel.ListSortDirection)
        _SortColumnIndex = cini
        _SortDirection = dir
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim result As Integer
        Dim fileA, fileB As GridRows.DataItemRow
        fileA = CType(x, GridRows.DataItemRow)
        fileB = CType(y, GridRows.DataItemRow)
        ' Each cell Value is compared through ToString, so numbers sort as text. Multiplying by -1
        ' for Descending reverses every ordering, and equal cells still give zero.
        result = (String.Compare(fileA.Cells(_SortColumnIndex).Value.ToString(), fileB.Cells(_SortColumnIndex).Value.ToString()) * (If(_SortDirection = System.ComponentModel.ListSortDirection.Ascending, 1, -1)))

        Return result
    End Function

End Class
End Namespace
