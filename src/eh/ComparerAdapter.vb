Namespace eh
    ''' <summary>
    ''' Sorts Binding.Sources.DataBinder rows (Binding.Rows.RowCollection) with a comparer written
    ''' for the records behind them: DataRowComparer for a DataSet, RowCellComparer for a grid,
    ''' App.Sorting.RowComparer for a list of SortEntry.
    ''' </summary>
    Friend Class ComparerAdapter
        Implements IComparer

        Private ReadOnly _comparer As IComparer

        Public Sub New(ByVal comparer As IComparer)
            _comparer = comparer
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return _comparer.Compare(DirectCast(x, Binding.Rows.RowCollection).Value, DirectCast(y, Binding.Rows.RowCollection).Value)
        End Function
    End Class
End Namespace
