Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.CompilerServices
Imports App.State2

Namespace Hardware
    ' The helper members that the other parts of this form call: control getters, value, grid,
    ' conversion, worker and progress wrappers, and the database wrappers (phy through
    ' Database.DataQueries, the rate table through Store.Data.DataAccess5).
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

#Region "控件"
        ''' <summary>
        ''' Every getter in this region casts `form` with DirectCast and hands back the control
        ''' itself as Object. Anything that is not a MainForm throws InvalidCastException. Nothing
        ''' passes the cast, then throws NullReferenceException when the field is read.
        ''' </summary>
        Friend Shared Function GetMyTextBox1(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox1
        End Function

        ''' <summary>
        ''' Despite its Read prefix, this returns the MyTextBox2 control, not its text. Callers pass
        ''' the result to GetTextBoxText or SetTextBoxText to reach the Text property.
        ''' </summary>
        Friend Shared Function ReadTextBox2(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox2
        End Function

        Friend Shared Function GetMyTextBox3(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox3
        End Function

        Friend Shared Function ReadTextBox4(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox4
        End Function

        Friend Shared Function ReadTextBox5(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox5
        End Function

        Friend Shared Function GetMyTextBox6(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox6
        End Function

        Friend Shared Function GetMyTextBox7(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox7
        End Function

        Friend Shared Function GetMyTextBox8(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox8
        End Function

        Friend Shared Function GetMyTextBox9(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox9
        End Function

        Friend Shared Function GetMyTextBox10(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox10
        End Function

        Friend Shared Function GetMyTextBox11(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox11
        End Function

        Friend Shared Function GetMyTextBox12(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox12
        End Function

        Friend Shared Function GetMyTextBox14(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox14
        End Function

        Friend Shared Function GetMyComboBox1(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox1
        End Function

        Friend Shared Function GetMyComboBox2(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox2
        End Function

        Friend Shared Function GetMyComboBox3(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox3
        End Function

        Friend Shared Function GetMyComboBox4(form As Object) As Object
            Return DirectCast(form, MainForm).MyComboBox4
        End Function

        Friend Shared Function GetRadioButton1(form As Object) As Object
            Return DirectCast(form, MainForm).RadioButton1
        End Function

        Friend Shared Function GetRadioButton2(form As Object) As Object
            Return DirectCast(form, MainForm).RadioButton2
        End Function

        Friend Shared Function GetRadioButton3(form As Object) As Object
            Return DirectCast(form, MainForm).RadioButton3
        End Function

        Friend Shared Function GetLabel16(form As Object) As Object
            Return DirectCast(form, MainForm).Label16
        End Function

        Friend Shared Function GetLabel18(form As Object) As Object
            Return DirectCast(form, MainForm).Label18
        End Function

        Friend Shared Function GetLblSearch(form As Object) As Object
            Return DirectCast(form, MainForm).lblSearch
        End Function

        Friend Shared Function GetDataGridView1(form As Object) As Object
            Return DirectCast(form, MainForm).DataGridView1
        End Function

        Friend Shared Function GetToolStrip1(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStrip1
        End Function

        Friend Shared Function GetToolStripLabel1(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripLabel1
        End Function

        Friend Shared Function GetToolStripLabel2(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripLabel2
        End Function

        Friend Shared Function GetToolStripButton1(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripButton1
        End Function

        Friend Shared Function GetToolStripButton2(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripButton2
        End Function

        Friend Shared Function GetToolStripButton3(form As Object) As Object
            Return DirectCast(form, MainForm).ToolStripButton3
        End Function

        Friend Shared Function GetPanel2(form As Object) As Object
            Return DirectCast(form, MainForm).Panel2
        End Function

        ''' <summary>
        ''' The result is the MyProgress1 control. The progress region below casts whatever it is
        ''' given to ProgressDemo.ProgressView, so this object is only usable there if MyProgress1
        ''' is of that type.
        ''' </summary>
        Friend Shared Function ReadProgress1(form As Object) As Object
            Return DirectCast(form, MainForm).MyProgress1
        End Function

        ''' <summary>
        ''' Only a TextBox passes the cast. A ComboBox or Label handed in by mistake throws
        ''' InvalidCastException; combos go through GetComboText instead.
        ''' </summary>
        Friend Shared Function GetTextBoxText(box As Object) As String
            Return DirectCast(box, TextBox).Text
        End Function

        Friend Shared Sub SetTextBoxText(box As Object, value As String)
            DirectCast(box, TextBox).Text = value
        End Sub

        ''' <summary>
        ''' ComboBox.Text is the edit text the user typed or the text of the selected item. It is
        ''' read as-is, without trimming; callers use TrimText when they need that.
        ''' </summary>
        Friend Shared Function GetComboText(combo As Object) As String
            Return DirectCast(combo, ComboBox).Text
        End Function

        Friend Shared Function GetRadioChecked(radio As Object) As Boolean
            Return DirectCast(radio, RadioButton).Checked
        End Function

        Friend Shared Sub SetLabelText(label As Object, value As String)
            DirectCast(label, Label).Text = value
        End Sub

        Friend Shared Sub SetControlForeColor(target As Object, value As Color)
            DirectCast(target, Control).ForeColor = value
        End Sub

        Friend Shared Sub SetControlBackColor(target As Object, value As Color)
            DirectCast(target, Control).BackColor = value
        End Sub

        Friend Shared Function GetWhiteColor() As Color
            Return Color.White
        End Function

        ''' <summary>
        ''' Color.FromArgb with three components gives a fully opaque colour (alpha 255). Each
        ''' component must lie between 0 and 255, or the call throws ArgumentException.
        ''' </summary>
        Friend Shared Function CreateColor(red As Integer, green As Integer, blue As Integer) As Color
            Return Color.FromArgb(red, green, blue)
        End Function

        Friend Shared Sub SetToolStripItemEnabled(item As Object, value As Boolean)
            DirectCast(item, ToolStripItem).Enabled = value
        End Sub

        ''' <summary>
        ''' The collection comes back as Object. InsertToolStripItem casts it back to
        ''' ToolStripItemCollection, so the two calls are meant to be used together.
        ''' </summary>
        Friend Shared Function GetToolStripItems(strip As Object) As Object
            Return DirectCast(strip, ToolStrip).Items
        End Function

        ''' <summary>
        ''' Insert shifts later items right, so index 0 puts the item first. An index greater than
        ''' the current item count throws ArgumentOutOfRangeException.
        ''' </summary>
        Friend Shared Sub InsertToolStripItem(items As Object, index As Integer, item As ToolStripItem)
            DirectCast(items, ToolStripItemCollection).Insert(index, item)
        End Sub

        ''' <summary>
        ''' ShowDialog blocks until the dialog closes and returns its DialogResult. A form shown
        ''' this way is hidden, not disposed, on closing, so the caller owns its disposal.
        ''' </summary>
        Friend Shared Function ShowModal(dialog As Form) As DialogResult
            Return dialog.ShowDialog()
        End Function

        ''' <summary>
        ''' Control.Invoke runs the delegate synchronously on the thread that owns `target`,
        ''' blocking the calling worker until it returns. Exceptions from the delegate surface in
        ''' the caller, and `target` must already have a window handle.
        ''' </summary>
        Friend Shared Sub InvokeOnControl(target As Control, method As [Delegate], args As Object())
            target.Invoke(method, args)
        End Sub

        ' The toolbar and label art is not in the source: the buttons show no image.
        Friend Shared Function GetDataSourceAcm() As Image
            Return Nothing
        End Function

        Friend Shared Function GetDataSourceAcj() As Image
            Return Nothing
        End Function

        Friend Shared Function GetDataSourceAcu() As Image
            Return Nothing
        End Function

        Friend Shared Function GetDataSourceAct() As Image
            Return Nothing
        End Function

        Friend Shared Function GetDataSourceAcl() As Image
            Return Nothing
        End Function

        Friend Shared Function GetDataSourceAdj() As Image
            Return Nothing
        End Function

        Friend Shared Function GetDataSourceAdy() As Image
            Return Nothing
        End Function

        Friend Shared Function GetIoValue() As Image
            Return Nothing
        End Function

        ''' <summary>
        ''' The four setters below take the concrete Inputs and Selectors types rather than Object.
        ''' A wrong control type is therefore caught at compile time instead of by a cast at run
        ''' time.
        ''' </summary>
        Friend Shared Sub SetSettingTitle(box As Inputs.MenuTextBox, value As String)
            box.HintText = value
        End Sub

        Friend Shared Sub SetSettingFlag(box As Inputs.MenuTextBox, value As Boolean)
            box.ShowCustomContextMenu = value
        End Sub

        Friend Shared Sub SetSettingMode(box As Inputs.MenuTextBox, value As Inputs.MenuTextBox.TextDataType)
            box.DataType = value
        End Sub

        Friend Shared Sub SetRecordName(combo As Selectors.SearchComboBox, value As String)
            combo.PromptText = value
        End Sub
#End Region

#Region "进度"
        ''' <summary>
        ''' Each wrapper in this region casts `view` to ProgressDemo.ProgressView and forwards one
        ''' value. A view of any other type throws InvalidCastException before anything is set.
        ''' </summary>
        Friend Shared Sub SetFloatValue(view As Object, value As Single)
            DirectCast(view, ProgressDemo.ProgressView).SetPercentage(value)
        End Sub

        Friend Shared Sub SetBoolValue(view As Object, value As Boolean)
            DirectCast(view, ProgressDemo.ProgressView).SetShowPercentage(value)
        End Sub

        Friend Shared Sub SetLongValue(view As Object, value As Long)
            DirectCast(view, ProgressDemo.ProgressView).SetDuration(value)
        End Sub

        Friend Shared Sub SetStringValueA(view As Object, value As String)
            DirectCast(view, ProgressDemo.ProgressView).SetCaption(value)
        End Sub

        Friend Shared Sub SetStringValueB(view As Object, value As String)
            DirectCast(view, ProgressDemo.ProgressView).SetStatusText(value)
        End Sub

        Friend Shared Sub SetBusyFlag(view As Object, value As Boolean)
            DirectCast(view, ProgressDemo.ProgressView).SetActive(value)
        End Sub

        ''' <summary>
        ''' Despite its name, this only calls PositionStatusLabel on the view; it starts no worker
        ''' itself.
        ''' </summary>
        Friend Shared Sub StartWork(view As Object)
            DirectCast(view, ProgressDemo.ProgressView).PositionStatusLabel()
        End Sub

        Friend Shared Sub SetWorkerValue(view As Object, target As Object)
            DirectCast(view, ProgressDemo.ProgressView).SetTarget(target)
        End Sub
#End Region

#Region "表格"
        Friend Shared Function GetGridRows(grid As Object) As Object
            Return DirectCast(grid, DataGridView).Rows
        End Function

        ''' <summary>
        ''' The indexer throws ArgumentOutOfRangeException for an index below zero or at or beyond
        ''' the row count. Callers must check the count from GetGridRows first.
        ''' </summary>
        Friend Shared Function GetRowAt(rows As Object, index As Integer) As Object
            Return DirectCast(rows, DataGridViewRowCollection)(index)
        End Function

        Friend Shared Function GetRowCells(row As Object) As Object
            Return DirectCast(row, DataGridViewRow).Cells
        End Function

        Friend Shared Function GetCellAt(cells As Object, index As Integer) As Object
            Return DirectCast(cells, DataGridViewCellCollection)(index)
        End Function

        Friend Shared Function GetCellValue(cell As Object) As Object
            Return DirectCast(cell, DataGridViewCell).Value
        End Function

        Friend Shared Sub SetCellValue(cell As Object, value As Object)
            DirectCast(cell, DataGridViewCell).Value = value
        End Sub

        ''' <summary>
        ''' CurrentCell is Nothing when the grid has no current cell, for example when it is empty.
        ''' Passing that result straight to GetCellRowIndex then throws NullReferenceException.
        ''' </summary>
        Friend Shared Function GetCurrentCell(grid As Object) As Object
            Return DirectCast(grid, DataGridView).CurrentCell
        End Function

        Friend Shared Function GetCellRowIndex(cell As Object) As Integer
            Return DirectCast(cell, DataGridViewCell).RowIndex
        End Function

        Friend Shared Function GetGridColumns(grid As Object) As Object
            Return DirectCast(grid, DataGridView).Columns
        End Function

        Friend Shared Sub ClearGridColumns(columns As Object)
            DirectCast(columns, DataGridViewColumnCollection).Clear()
        End Sub

        ''' <summary>
        ''' Add(name, header) creates a text-box column, with `name` as the column's Name and
        ''' `header` as its header text.
        ''' </summary>
        Friend Shared Sub AddGridColumn(columns As Object, name As String, header As String)
            DirectCast(columns, DataGridViewColumnCollection).Add(name, header)
        End Sub

        Friend Shared Sub SetGridDataSource(grid As Object, source As Object)
            DirectCast(grid, DataGridView).DataSource = source
        End Sub

        ''' <summary>
        ''' Appends a saved record: to the listed phy_allOnly table (the screen's twenty columns) when
        ''' the grid is bound, else as a row of the twenty captioned columns.
        ''' </summary>
        Private Sub AddRecordRow(record As hr.BoardRecord)
            ' These eighteen fields are common to both branches, and their order must match the
            ' grid's columns. With Label and Timestamp placed in front they make twenty values,
            ' one per column.
            Dim rest As Object() = {record.Title, record.Notes, record.Rate, record.Source, record.Target, record.Owner, record.Region, record.Author, record.Category, record.Weight, record.Offset, record.Ratio, record.Scale, record.Kind, record.Margin, record.Padding, record.Depth, record.Comment}
            ' TryCast yields Nothing both when the grid is unbound and when its DataSource is
            ' something other than a DataTable. Either case takes the unbound branch.
            Dim table As DataTable = TryCast(DataGridView1.DataSource, DataTable)
            If table Is Nothing Then
                ' For the unbound grid the timestamp is stored as text formatted with the
                ' StringTable pattern, because the cell shows what it holds. Rows.Add fills cells
                ' left to right in column order.
                DataGridView1.Rows.Add(New Object() {record.Label, FormatText(record.Timestamp, Localization.StringTable.acbo(6240))}.Concat(rest).ToArray())
            Else
                ' NewRow gives a row with the table's schema, and ItemArray fills its columns in
                ' order. Timestamp stays a raw value here so the table column's type, not a
                ' string, holds it; adding the row to the table is what makes the bound grid show
                ' it.
                Dim row As DataRow = table.NewRow()
                row.ItemArray = New Object() {record.Label, record.Timestamp}.Concat(rest).ToArray()
                table.Rows.Add(row)
            End If
        End Sub
#End Region

#Region "转换"
        ''' <summary>
        ''' Val reads leading numeric characters and stops at the first one it cannot use, always
        ''' with a period as the decimal point. So "12.5kg" gives 12.5, "1,234" gives 1, and "abc"
        ''' gives 0.
        ''' </summary>
        Friend Shared Function ParseNumber(value As Object) As Double
            Return Val(value)
        End Function

        ''' <summary>
        ''' Math.Round rounds halves to even by default. For example, RoundTo(1.125, 2) gives 1.12,
        ''' while RoundValue gives 2 for 2.5 and 4 for 3.5.
        ''' </summary>
        Friend Shared Function RoundTo(value As Double, digits As Integer) As Double
            Return Math.Round(value, digits)
        End Function

        Friend Shared Function RoundValue(value As Double) As Double
            Return Math.Round(value)
        End Function

        ' The figures go back into the boxes as plain numbers (4 places kept), which ParseNumber
        ' reads again; a thousands separator would cut them short.
        Friend Shared Function FormatNumber(value As Object) As String
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Format applies a .NET format string such as "0.00" or a date pattern to the value. The
        ''' result depends on the current culture.
        ''' </summary>
        Friend Shared Function FormatText(value As Object, pattern As String) As String
            Return Format(value, pattern)
        End Function

        ''' <summary>
        ''' The value is converted to a String but returned typed as Object, for callers that assign
        ''' it to cell values or other Object slots.
        ''' </summary>
        Friend Shared Function FormatObject(value As Object) As Object
            Return CStr(value)
        End Function

        Friend Shared Function FormatInteger(value As Integer) As String
            Return CStr(value)
        End Function

        ''' <summary>
        ''' Trim removes leading and trailing spaces only, and returns "" when given Nothing.
        ''' </summary>
        Friend Shared Function TrimText(value As String) As String
            Return Trim(value)
        End Function

        ''' <summary>
        ''' The result is negative, zero or positive. With textCompare True, case is ignored, so
        ''' "abc" and "ABC" give 0; Nothing and "" compare as equal.
        ''' </summary>
        Friend Shared Function CompareText(left As String, right As String, textCompare As Boolean) As Integer
            Return Operators.CompareString(left, right, textCompare)
        End Function

        ''' <summary>
        ''' The &amp; operator treats Nothing as "", so joining Nothing with "x" gives "x" rather
        ''' than throwing.
        ''' </summary>
        Friend Shared Function ConcatStrings(left As String, right As String) As String
            Return left & right
        End Function

        ''' <summary>
        ''' CStr on a Date uses the current culture's short date. It adds the time only when the
        ''' time part is not midnight.
        ''' </summary>
        Friend Shared Function DateToText(value As Date) As String
            Return CStr(value)
        End Function

        ''' <summary>
        ''' CDate parses text by the current culture and throws InvalidCastException when the text
        ''' is not a valid date.
        ''' </summary>
        Friend Shared Function ToDateValue(value As Object) As Date
            Return CDate(value)
        End Function

        ''' <summary>
        ''' GetObjectValue returns a copy when the value is a boxed value type, and the same
        ''' reference otherwise. Changes made through the result therefore do not reach the original
        ''' boxed struct.
        ''' </summary>
        Friend Shared Function GetObjectValueCopy(value As Object) As Object
            Return RuntimeHelpers.GetObjectValue(value)
        End Function

        ''' <summary>
        ''' NewLateBinding resolves `name` at run time and reads the member. A member that does not
        ''' exist throws MissingMemberException; entries of `copyBack` mark the arguments whose
        ''' values are written back after a ByRef call.
        ''' </summary>
        Friend Shared Function LateGetValue(target As Object, type As Type, name As String, args As Object(), names As String(), typeArgs As Type(), copyBack As Boolean()) As Object
            Return NewLateBinding.LateGet(target, type, name, args, names, typeArgs, copyBack)
        End Function

        ''' <summary>
        ''' Same late binding as LateGetValue, but the property named `name` is assigned. The new
        ''' value travels as the last element of `args`.
        ''' </summary>
        Friend Shared Sub SetLateProperty(target As Object, type As Type, name As String, args As Object(), names As String(), typeArgs As Type())
            NewLateBinding.LateSet(target, type, name, args, names, typeArgs)
        End Sub
#End Region

#Region "数据库"
        ''' <summary>
        ''' Each wrapper in this region forwards its arguments unchanged and returns the callee's
        ''' result. Connections typed Object are passed on without being checked here.
        ''' </summary>
        Friend Shared Sub ApplyDocument(client As App.MySql.MySqlConnector, args As fs.CommandArgs)
            client.BuildConnectionString(args)
        End Sub

        Friend Shared Function CheckEntryValid(manager As DataAccess2.ConnectionManager) As Boolean
            Return manager.TestConnection()
        End Function

        Friend Shared Function GetEntryValue(manager As DataAccess2.ConnectionManager) As Object
            Return manager.GetMySqlConnection()
        End Function

        Friend Shared Sub CanProceed(manager As DataAccess2.ConnectionManager)
            manager.CheckConnectionState()
        End Sub

        ''' <summary>
        ''' The two pickers themselves are passed on, not their dates, so Database.DataQueries reads
        ''' the range from them.
        ''' </summary>
        Friend Shared Function LookupValue(startPicker As DateTimePicker, endPicker As DateTimePicker, conn As Object) As DataTable
            Return Database.DataQueries.GetTableByDateRange(startPicker, endPicker, conn)
        End Function

        Friend Shared Function ReadValue(conn As Object) As String
            Return Database.DataQueries.GenerateUniqueName(conn)
        End Function

        Friend Shared Function CheckCondition(code As String, conn As Object) As Boolean
            Return Database.DataQueries.RecordExists(code, conn)
        End Function

        ''' <summary>
        ''' The Boolean comes straight from Database.DataQueries.InsertRecord. AddRecordRow is a
        ''' separate step that shows the saved record in the grid.
        ''' </summary>
        Friend Shared Function TestRelation(record As hr.BoardRecord, conn As Object) As Boolean
            Return Database.DataQueries.InsertRecord(record, conn)
        End Function

        Friend Shared Function TestRelationWithOption(record As hr.BoardRecord, code As String, conn As Object) As Boolean
            Return Database.DataQueries.UpdateRecord(record, code, conn)
        End Function

        Friend Shared Function ConvertValue(code As String, conn As Object) As Object
            Return Database.DataQueries.ReadRecord(code, conn)
        End Function

        Friend Shared Function MatchValue(code As String, conn As Object) As Boolean
            Return Database.DataQueries.RunCommand(code, conn)
        End Function

        ''' <summary>
        ''' The rate-table lookup returns a FormState, the type brought in with App.State2, built by
        ''' Store.Data.DataAccess5 from the filter text.
        ''' </summary>
        Friend Shared Function ExecuteOperation(filter As String, conn As Object) As FormState
            Return Store.Data.DataAccess5.FindEntry(filter, conn)
        End Function
#End Region

    End Class
End Namespace
