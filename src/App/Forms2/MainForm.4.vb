' Shared one-line adapters that take loosely typed Object arguments, cast them with DirectCast to
' a concrete Windows Forms, collection or string type, and forward to one property, indexer or
' call. Results come back as Object or a primitive, so callers can chain them: GetGridRows feeds
' GetGridRowCount and GetGridRowAt, whose row feeds GetRowCells, then GetCellAt, then
' GetCellValue. No state is shared. A wrong runtime type makes DirectCast throw
' InvalidCastException instead of converting, and Nothing passes the cast but fails on member
' access.
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.CompilerServices

Namespace App.Forms2
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' NoInlining on every adapter keeps each one as its own call frame.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub ResetErrorState()
            Err.Clear()
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetGridRows(grid As Object) As Object
            Return DirectCast(grid, DataGridView).Rows
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetGridRowCount(rows As Object) As Integer
            Return DirectCast(rows, DataGridViewRowCollection).Count
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetGridRowAt(rows As Object, index As Integer) As Object
            Return DirectCast(rows, DataGridViewRowCollection)(index)
        End Function

        ''' <summary>
        ''' The header cell is a DataGridViewCell, so its result can go straight into SetCellValue
        ''' to label a row.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetRowHeaderCell(row As Object) As Object
            Return DirectCast(row, DataGridViewRow).HeaderCell
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub SetCellValue(cell As Object, value As Object)
            DirectCast(cell, DataGridViewCell).Value = value
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetSelectedRows(grid As Object) As Object
            Return DirectCast(grid, DataGridView).SelectedRows
        End Function

        ''' <summary>
        ''' The index is a position within the selection, not within the grid. Pass the returned row
        ''' to GetBandIndex to get its grid row index.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetSelectedRowAt(rows As Object, index As Integer) As Object
            Return DirectCast(rows, DataGridViewSelectedRowCollection)(index)
        End Function

        ''' <summary>
        ''' Rows and columns both derive from DataGridViewBand, so one adapter serves either.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetBandIndex(band As Object) As Integer
            Return DirectCast(band, DataGridViewBand).Index
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub ClearGridSelection(grid As Object)
            DirectCast(grid, DataGridView).ClearSelection()
        End Sub

        ''' <summary>
        ''' Returns Nothing when the grid has no current cell, and GetCellRowIndex then throws
        ''' NullReferenceException.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetCurrentCell(grid As Object) As Object
            Return DirectCast(grid, DataGridView).CurrentCell
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetCellRowIndex(cell As Object) As Integer
            Return DirectCast(cell, DataGridViewCell).RowIndex
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetRowCells(row As Object) As Object
            Return DirectCast(row, DataGridViewRow).Cells
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetCellAt(cells As Object, index As Integer) As Object
            Return DirectCast(cells, DataGridViewCellCollection)(index)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetCellValue(cell As Object) As Object
            Return DirectCast(cell, DataGridViewCell).Value
        End Function

        ''' <summary>
        ''' Unlike the DirectCast adapters, CStr applies VB conversion rules, so numbers, dates and
        ''' Booleans become text instead of raising a cast error.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function ConvertToString(value As Object) As Object
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Passes all seven arguments unchanged to DataAccess5.ReadEntry and returns its result
        ''' untouched.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function CallSharedHelper(arg1 As Object, arg2 As Object, arg3 As Object, arg4 As Object, arg5 As Object, arg6 As Object, arg7 As Object) As Object
            Return Store.Data.DataAccess5.ReadEntry(arg1, arg2, arg3, arg4, arg5, arg6, arg7)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetComboItems(combo As Object) As Object
            Return DirectCast(combo, ComboBox).Items
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub ClearComboItems(items As Object)
            DirectCast(items, ComboBox.ObjectCollection).Clear()
        End Sub

        ''' <summary>
        ''' Add returns the index the item landed at. On a sorted combo this is its sorted position,
        ''' not the old count.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function AddComboItem(items As Object, item As Object) As Integer
            Return DirectCast(items, ComboBox.ObjectCollection).Add(item)
        End Function

        ''' <summary>
        ''' Rank is 1-based. A one-dimensional array of length 5 gives 4 for rank 1, and an empty
        ''' array gives -1.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetArrayUpperBound(values As Object, rank As Integer) As Integer
            Return UBound(DirectCast(values, Array), rank)
        End Function

        ''' <summary>
        ''' Header height and row heights are in pixels, so callers can add them to size the grid
        ''' against GetControlHeight.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetColumnHeaderHeight(grid As Object) As Integer
            Return DirectCast(grid, DataGridView).ColumnHeadersHeight
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetRowHeight(row As Object) As Integer
            Return DirectCast(row, DataGridViewRow).Height
        End Function

        ''' <summary>
        ''' Nothing when the grid is not bound to a source.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetGridDataSource(grid As Object) As Object
            Return DirectCast(grid, DataGridView).DataSource
        End Function

        ''' <summary>
        ''' NewLateBinding resolves memberName at run time. The Object parameters must hold a
        ''' String, Object(), String(), Type() and Boolean(), or Nothing. copyBack marks which ByRef
        ''' arguments are written back into the arguments array.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function LateGetMember(instance As Object, type As Type, memberName As Object, arguments As Object, argumentNames As Object, typeArguments As Object, copyBack As Object) As Object
            Return NewLateBinding.LateGet(instance, type, DirectCast(memberName, String), DirectCast(arguments, Object()), DirectCast(argumentNames, String()), DirectCast(typeArguments, Type()), DirectCast(copyBack, Boolean()))
        End Function

        ''' <summary>
        ''' Same contract as LateGetMember. When ignoreReturn is True, any return value of the
        ''' called member is discarded.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function LateCallMember(instance As Object, type As Type, memberName As Object, arguments As Object, argumentNames As Object, typeArguments As Object, copyBack As Object, ignoreReturn As Boolean) As Object
            Return NewLateBinding.LateCall(instance, type, DirectCast(memberName, String), DirectCast(arguments, Object()), DirectCast(argumentNames, String()), DirectCast(typeArguments, Type()), DirectCast(copyBack, Boolean()), ignoreReturn)
        End Function

        ''' <summary>
        ''' RowCount includes the new-row placeholder when users may add rows. An empty editable
        ''' grid therefore reports 1.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetGridColumnRowCount(grid As Object) As Integer
            Return DirectCast(grid, DataGridView).RowCount
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetGridColumns(grid As Object) As Object
            Return DirectCast(grid, DataGridView).Columns
        End Function

        ''' <summary>
        ''' Works for column and selected-row collections, which derive from BaseCollection.
        ''' DataGridViewRowCollection does not derive from it, so row counts go through
        ''' GetGridRowCount.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetCollectionCount(collection As Object) As Integer
            Return DirectCast(collection, BaseCollection).Count
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetColumnAt(columns As Object, index As Integer) As Object
            Return DirectCast(columns, DataGridViewColumnCollection)(index)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub SetColumnSortMode(column As Object, sortMode As DataGridViewColumnSortMode)
            DirectCast(column, DataGridViewColumn).SortMode = sortMode
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetControlHeight(control As Object) As Integer
            Return DirectCast(control, Control).Height
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub SetRowReadOnly(row As Object, isReadOnly As Boolean)
            DirectCast(row, DataGridViewRow).ReadOnly = isReadOnly
        End Sub

        ''' <summary>
        ''' Throws InvalidCastException unless form is a MainForm.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetInnerState(form As Object) As Object
            Return DirectCast(form, MainForm).GetWorkerTwo()
        End Function

        ''' <summary>
        ''' DirectCast lets Nothing through as a null String, and &amp; treats it as empty.
        ''' JoinFourStrings("a", Nothing, "b", "c") gives "abc", but a non-String part such as an
        ''' Integer throws.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function JoinFourStrings(part1 As Object, part2 As Object, part3 As Object, part4 As Object) As Object
            Return DirectCast(part1, String) & DirectCast(part2, String) & DirectCast(part3, String) & DirectCast(part4, String)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function JoinThreeStrings(part1 As Object, part2 As Object, part3 As Object) As Object
            Return DirectCast(part1, String) & DirectCast(part2, String) & DirectCast(part3, String)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function JoinTwoStrings(part1 As Object, part2 As Object) As Object
            Return DirectCast(part1, String) & DirectCast(part2, String)
        End Function

        ''' <summary>
        ''' A Nothing string gives 0. Text like "12x" throws FormatException, and values outside the
        ''' Int32 range throw OverflowException.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function ParseInt(text As Object) As Integer
            Return Convert.ToInt32(DirectCast(text, String))
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetLabelText(label As Object) As Object
            Return DirectCast(label, Label).Text
        End Function
    End Class
End Namespace
