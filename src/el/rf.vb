Namespace el
    ''' <summary>
    ''' A group of rows in an ek.GridControl: the caption its header row (GridRows.DataItemRow)
    ''' draws, and whether the group is collapsed.
    ''' </summary>
    Friend Class rf
        Public Text As String
        Public Collapsed As Boolean

        ''' <summary>
        ''' True while the group is collapsed: its header shows the grid's acmi glyph and its other
        ''' rows are hidden.
        ''' </summary>
        Public Function __nfb2b4d345d7507cc68ccfc51() As Boolean
            Return Collapsed
        End Function
    End Class
End Namespace
