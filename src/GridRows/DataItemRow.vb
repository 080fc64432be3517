' Defines a DataGridView row that is either drawn as a heading band or shown as an ordinary row
' whose visibility follows DataItem. With IsExpanded True, Paint fills the band, writes
' DataItem.Text, underlines it and draws the owning grid's collapsed or expanded glyph, while
' PaintCells skips the cells. With IsExpanded False, GetState hides the row whenever
' DataItem.IsCollapsed() returns True. HitsExpandGlyph tests mouse events against the same glyph
' box that Paint draws, so the offsets in both must change together.
Imports System.Windows.Forms

Namespace GridRows
Friend Class DataItemRow
    Inherits DataGridViewRow

    ''' <summary>
    ''' Paint reads its Text, and both Paint and GetState call its IsCollapsed. Like IsExpanded, it
    ''' is hidden from designer serialization.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property DataItem As el.RowGroup
    ''' <summary>
    ''' True makes Paint draw the row as a heading instead of cells. False lets DataItem's collapsed
    ''' state hide the row.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property IsExpanded As Boolean


    ''' <summary>
    ''' Both shorter constructors chain to the three-argument one, defaulting to no item and False.
    ''' </summary>
    Sub New()
        MyClass.New(Nothing, False)
    End Sub
    Sub New(ByVal item As el.RowGroup)
        MyClass.New(item, False)
    End Sub
    Sub New(ByVal item As el.RowGroup, ByVal expanded As Boolean)
        MyBase.New()
        DataItem = item
        IsExpanded = expanded
    End Sub

    ''' <summary>
    ''' Heading rows keep the base state. A row with no DataItem is never hidden.
    ''' </summary>
    Public Overrides Function GetState(ByVal rowIndex As Integer) As DataGridViewElementStates
        If IsExpanded Then
            Return MyBase.GetState(rowIndex)
        End If
        Dim isCollapsed As Boolean
        If Not DataItem Is Nothing Then
            isCollapsed = DataItem.IsCollapsed()
        Else
            isCollapsed = False
        End If
        If isCollapsed Then
            ' Only the Selected flag is kept, so a row of a collapsed group is neither visible nor
            ' displayed.
            Return MyBase.GetState(rowIndex) And DataGridViewElementStates.Selected
        Else
            Return MyBase.GetState(rowIndex)
        End If
    End Function

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal rowBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal rowState As System.Windows.Forms.DataGridViewElementStates, ByVal isFirstDisplayedRow As Boolean, ByVal isLastVisibleRow As Boolean)
        Dim dgv As ek.GridControl
        Dim leftOffset As Integer
        Dim backBrush As Brush
        Dim lineBrush As Brush
        Dim columnsWidth As Integer
        Dim headerRect As Rectangle
        Dim singleVerticalBorderAdded As Boolean
        If IsExpanded Then
            dgv = CType(DataGridView, ek.GridControl)
            ' The band starts after the row headers and shifts left by HorizontalScrollingOffset,
            ' so it scrolls with the columns.
            If dgv.RowHeadersVisible Then
                leftOffset = dgv.RowHeadersWidth
            Else
                leftOffset = 0
            End If
            backBrush = New SolidBrush(dgv.DefaultCellStyle.BackColor)
            lineBrush = New SolidBrush(Color.FromKnownColor(KnownColor.GradientActiveCaption))
            ' Only displayed columns are summed, so the fill and underline stop at the last shown
            ' column.
            columnsWidth = dgv.Columns.GetColumnsWidth(DataGridViewElementStates.Displayed)
            headerRect = dgv.GetRowDisplayRectangle(Index, True)

            graphics.FillRectangle(backBrush, rowBounds.Left + leftOffset - dgv.HorizontalScrollingOffset, rowBounds.Top, columnsWidth, rowBounds.Height - 1)
            ' The text starts 23 pixels in, clear of the 11-pixel glyph at offset 4. Its top is 18
            ' pixels above the row bottom, level with the glyph.
            graphics.DrawString(DataItem.Text, dgv.Font, Brushes.Black, leftOffset - dgv.HorizontalScrollingOffset + 23, rowBounds.Bottom - 18)
            ' This is a 2-pixel line along the bottom of the band, one pixel shorter than
            ' columnsWidth.
            graphics.FillRectangle(lineBrush, rowBounds.Left + leftOffset - dgv.HorizontalScrollingOffset, rowBounds.Bottom - 2, columnsWidth - 1, 2)

            ' The right edge line is drawn only for the Single and SingleVertical border styles.
            If dgv.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical Then
                singleVerticalBorderAdded = True
            Else
                singleVerticalBorderAdded = dgv.CellBorderStyle = DataGridViewCellBorderStyle.Single
            End If
            If singleVerticalBorderAdded Then
                graphics.FillRectangle(lineBrush, rowBounds.Left + leftOffset - dgv.HorizontalScrollingOffset + columnsWidth - 1, rowBounds.Top, 1, rowBounds.Height)
            End If

            ' The glyph follows DataItem.IsCollapsed(), and a glyph the grid leaves unset is
            ' simply not drawn. The 11x11 box at left+4, bottom-18 is the area HitsExpandGlyph
            ' accepts.
            If DataItem.IsCollapsed() Then
                If dgv.CollapsedGlyph IsNot Nothing Then
                    graphics.DrawImage(dgv.CollapsedGlyph, rowBounds.Left + leftOffset - dgv.HorizontalScrollingOffset + 4, rowBounds.Bottom - 18, 11, 11)
                End If
            Else
                If dgv.ExpandedGlyph IsNot Nothing Then
                    graphics.DrawImage(dgv.ExpandedGlyph, rowBounds.Left + leftOffset - dgv.HorizontalScrollingOffset + 4, rowBounds.Bottom - 18, 11, 11)
                End If
            End If

            ' Only the two brushes created here are disposed; the stock Brushes.Black is not.
            backBrush.Dispose()
            lineBrush.Dispose()
        End If
        ' The base paint runs for every row, after any band drawing, and it reaches PaintCells
        ' below.
        MyBase.Paint(graphics, clipBounds, rowBounds, rowIndex, rowState, isFirstDisplayedRow, isLastVisibleRow)
    End Sub

    ''' <summary>
    ''' Heading rows paint no cells, so the band drawn in Paint stays visible. All other rows paint
    ''' normally.
    ''' </summary>
    Protected Overrides Sub PaintCells(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal rowBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal rowState As System.Windows.Forms.DataGridViewElementStates, ByVal isFirstDisplayedRow As Boolean, ByVal isLastVisibleRow As Boolean, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
        If Not IsExpanded Then
            MyBase.PaintCells(graphics, clipBounds, rowBounds, rowIndex, rowState, isFirstDisplayedRow, isLastVisibleRow, paintParts)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a heading row when the event is in the first displayed column and
    ''' inside the glyph box. X must be strictly between Left+4 and Left+16, and Y strictly between
    ''' Height-18 and Height-7. For example, with Height 25, Y must be 8 to 17.
    ''' </summary>
    Friend Function HitsExpandGlyph(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) As Boolean
        Dim dgv As ek.GridControl
        Dim x As Integer
        Dim headerRect As Rectangle
        Dim posInRowRange As Boolean
        Dim clickedInColumnSplit As Boolean
        Dim column As DataGridViewColumn
        ' A negative column index, as on the row header, never counts as a hit.
        clickedInColumnSplit = e.ColumnIndex < 0
        If clickedInColumnSplit Then
            Return False
        End If
        dgv = CType(DataGridView, ek.GridControl)
        headerRect = dgv.GetRowDisplayRectangle(Index, False)
        x = e.X
        column = dgv.Columns(e.ColumnIndex)
        If IsExpanded AndAlso column.DisplayIndex = 0 AndAlso x > headerRect.Left + 4 AndAlso x < headerRect.Left + 16 AndAlso e.Y > headerRect.Height - 18 Then
            posInRowRange = e.Y < headerRect.Height - 7
        Else
            posInRowRange = False
        End If
        Return posInRowRange
    End Function

End Class
End Namespace
