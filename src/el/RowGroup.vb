Namespace el
    ''' <summary>
    ''' A group of rows in an ek.GridControl: the caption its header row (GridRows.DataItemRow)
    ''' draws, and whether the group is collapsed.
    ''' </summary>
    Friend Class RowGroup
        Public Text As String
        Public Collapsed As Boolean

        ''' <summary>
        ''' True while the group is collapsed: its header shows the grid's CollapsedGlyph and its other
        ''' rows are hidden.
        ''' </summary>
        Public Function IsCollapsed() As Boolean
            Return Collapsed
        End Function
    End Class
End Namespace
