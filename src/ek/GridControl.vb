Namespace ek
    ''' <summary>
    ''' A grouping grid. Its rows are GridRows.DataItemRow: a header row (IsExpanded) draws its
    ''' group's caption and a glyph, and a click on the glyph collapses or expands the group.
    ''' </summary>
    Friend Class GridControl
        Inherits DataGridView

        ''' <summary>
        ''' Glyphs drawn on a header row: CollapsedGlyph while its group is collapsed, ExpandedGlyph while it is open.
        ''' </summary>
        Public CollapsedGlyph As Image
        Public ExpandedGlyph As Image

        Public Sub New()
            MyBase.New()
            RowTemplate = New GridRows.DataItemRow()
        End Sub

        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDown(e)
            If e.RowIndex < 0 Then Return
            Dim header As GridRows.DataItemRow = TryCast(Rows(e.RowIndex), GridRows.DataItemRow)
            If header Is Nothing OrElse Not header.HitsExpandGlyph(e) Then Return
            Dim group As el.RowGroup = header.DataItem
            ' A collapsed group's rows report themselves hidden (DataItemRow.GetState), so they are
            ' hidden before the flag is set and shown after it is cleared.
            If Not group.Collapsed Then SetGroupRowsVisible(group, False)
            group.Collapsed = Not group.Collapsed
            If Not group.Collapsed Then SetGroupRowsVisible(group, True)
            InvalidateRow(e.RowIndex)
        End Sub

        Private Sub SetGroupRowsVisible(ByVal group As el.RowGroup, ByVal visible As Boolean)
            For Each row As DataGridViewRow In Rows
                Dim item As GridRows.DataItemRow = TryCast(row, GridRows.DataItemRow)
                If item IsNot Nothing AndAlso item.DataItem Is group AndAlso Not item.IsExpanded AndAlso Not item.IsNewRow Then
                    item.Visible = visible
                End If
            Next
        End Sub
    End Class
End Namespace
