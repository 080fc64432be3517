Imports System.ComponentModel
Imports Timing

Namespace App.Search
    ' The helper members that the other parts of this form call: control getters, value, grid,
    ' worker, progress and connection wrappers, and the grid row that a saved record adds.
    Partial Friend Class MainForm
        Inherits Form

        ''' <summary>
        ''' Every getter below casts the untyped form to this App.Search MainForm and returns one
        ''' designer control as Object; a form of another type throws InvalidCastException.
        ''' </summary>
        Friend Shared Function GetDataGridView1(form As Object) As Object
            Return DirectCast(form, MainForm).DataGridView1
        End Function

        Friend Shared Function GetMyTextBox1(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox1
        End Function

        Friend Shared Function GetMyTextBox2(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox2
        End Function

        Friend Shared Function GetMyTextBox3(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox3
        End Function

        Friend Shared Function GetMyTextBox4(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox4
        End Function

        Friend Shared Function GetMyTextBox5(form As Object) As Object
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

        Friend Shared Function GetMyTextBox13(form As Object) As Object
            Return DirectCast(form, MainForm).MyTextBox13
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

        ''' <summary>
        ''' The radio buttons are read and written through GetRadioChecked and SetRadioChecked
        ''' below.
        ''' </summary>
        Friend Shared Function GetRadioButton1(form As Object) As Object
            Return DirectCast(form, MainForm).RadioButton1
        End Function

        Friend Shared Function GetRadioButton2(form As Object) As Object
            Return DirectCast(form, MainForm).RadioButton2
        End Function

        Friend Shared Function GetRadioButton3(form As Object) As Object
            Return DirectCast(form, MainForm).RadioButton3
        End Function

        Friend Shared Function GetLblSearch(form As Object) As Object
            Return DirectCast(form, MainForm).lblSearch
        End Function

        Friend Shared Function GetLabel19(form As Object) As Object
            Return DirectCast(form, MainForm).Label19
        End Function

        Friend Shared Function GetLabel20(form As Object) As Object
            Return DirectCast(form, MainForm).Label20
        End Function

        ''' <summary>
        ''' MyProgress1 is the value the progress setters below cast to ProgressDemo.ProgressView.
        ''' </summary>
        Friend Shared Function GetMyProgress1(form As Object) As Object
            Return DirectCast(form, MainForm).MyProgress1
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

        Friend Shared Function GetDesignerState(form As Object) As Object
            ' Returns BackgroundWorker1; the worker helpers below cast it back.
            Return DirectCast(form, MainForm).BackgroundWorker1
        End Function

        Friend Shared Function GetTextBoxText(textBox As Object) As Object
            Return DirectCast(textBox, TextBox).Text
        End Function

        Friend Shared Sub SetTextBoxText(textBox As Object, value As Object)
            ' CStr turns numbers and dates into text using the current culture before they are
            ' shown.
            DirectCast(textBox, TextBox).Text = CStr(value)
        End Sub

        Friend Shared Function GetComboText(comboBox As Object) As Object
            Return DirectCast(comboBox, ComboBox).Text
        End Function

        Friend Shared Sub SetComboText(comboBox As Object, value As Object)
            DirectCast(comboBox, ComboBox).Text = CStr(value)
        End Sub

        Friend Shared Function GetRadioChecked(radio As Object) As Boolean
            Return DirectCast(radio, RadioButton).Checked
        End Function

        Friend Shared Sub SetRadioChecked(radio As Object, value As Boolean)
            ' Setting Checked True on a radio button with AutoCheck on clears the other radio
            ' buttons in the same container. So when RadioButton1 to 3 share a parent, only the
            ' chosen one needs setting.
            DirectCast(radio, RadioButton).Checked = value
        End Sub

        Friend Shared Sub SetTextBoxReadOnly(textBox As Object, value As Boolean)
            ' ReadOnly keeps the text selectable and copyable. SetControlEnabled with False blocks
            ' focus altogether.
            DirectCast(textBox, TextBoxBase).ReadOnly = value
        End Sub

        Friend Shared Sub SetControlEnabled(control As Object, value As Boolean)
            DirectCast(control, Control).Enabled = value
        End Sub

        Friend Shared Sub SetToolStripItemEnabled(item As Object, value As Boolean)
            ' Toolbar items are ToolStripItems, not Controls, and need this setter rather than
            ' SetControlEnabled.
            DirectCast(item, ToolStripItem).Enabled = value
        End Sub

        Friend Shared Function RunDialog(form As Object) As DialogResult
            Return DirectCast(form, Form).ShowDialog()
        End Function

        ' The designer's MenuTextBox and SearchComboBox settings.
        Friend Shared Sub SetSgTitle(textBox As Object, value As String)
            ' These setters cast to the control's own type, Inputs.MenuTextBox or
            ' Selectors.SearchComboBox, so a plain TextBox or ComboBox throws
            ' InvalidCastException.
            DirectCast(textBox, Inputs.MenuTextBox).HintText = value
        End Sub

        Friend Shared Sub SetSgEnabledFlag(textBox As Object, value As Boolean)
            DirectCast(textBox, Inputs.MenuTextBox).ShowCustomContextMenu = value
        End Sub

        Friend Shared Sub SetSgMode(textBox As Object, value As Inputs.MenuTextBox.TextDataType)
            ' The value is an Inputs.MenuTextBox.TextDataType member and is passed on unchanged.
            DirectCast(textBox, Inputs.MenuTextBox).DataType = value
        End Sub

        Friend Shared Sub SetRecordItemValue(comboBox As Object, value As String)
            DirectCast(comboBox, Selectors.SearchComboBox).PromptText = value
        End Sub

        ' The progress overlay over the grid.
        Friend Shared Sub SetSensorLevel(view As Object, value As Single)
            ' Each progress setter casts view to ProgressDemo.ProgressView and makes one call on
            ' it, passing the value unchanged.
            DirectCast(view, ProgressDemo.ProgressView).SetPercentage(value)
        End Sub

        Friend Shared Sub SetSensorFlag(view As Object, value As Boolean)
            DirectCast(view, ProgressDemo.ProgressView).SetShowPercentage(value)
        End Sub

        Friend Shared Sub SetSensorCount(view As Object, value As Long)
            DirectCast(view, ProgressDemo.ProgressView).SetDuration(value)
        End Sub

        Friend Shared Sub SetSensorName(view As Object, value As String)
            DirectCast(view, ProgressDemo.ProgressView).SetCaption(value)
        End Sub

        Friend Shared Sub SetSensorTitle(view As Object, value As String)
            DirectCast(view, ProgressDemo.ProgressView).SetStatusText(value)
        End Sub

        Friend Shared Sub SetSensorPayload(view As Object, target As Object)
            DirectCast(view, ProgressDemo.ProgressView).SetTarget(target)
        End Sub

        Friend Shared Sub ExecuteTask(view As Object)
            DirectCast(view, ProgressDemo.ProgressView).PositionStatusLabel()
        End Sub

        Friend Shared Sub SetTaskFlag(view As Object, value As Boolean)
            DirectCast(view, ProgressDemo.ProgressView).SetActive(value)
        End Sub

        ' The toolbar and label art is not in the source: the buttons show no image.
        Friend Shared Function GetAggDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetAcmDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetAcjDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetAcuDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetActDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetAclDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetAdjDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Function GetAdyDataSource() As Image
            Return Nothing
        End Function

        Friend Shared Sub SetWorkerReportsProgress(worker As Object, value As Boolean)
            ' Set both flags before StartWorker; with them False, ReportProgress and CancelAsync
            ' throw InvalidOperationException.
            DirectCast(worker, BackgroundWorker).WorkerReportsProgress = value
        End Sub

        Friend Shared Sub SetWorkerSupportsCancellation(worker As Object, value As Boolean)
            DirectCast(worker, BackgroundWorker).WorkerSupportsCancellation = value
        End Sub

        Friend Shared Function IsWorkerBusy(worker As Object) As Boolean
            Return DirectCast(worker, BackgroundWorker).IsBusy
        End Function

        Friend Shared Sub StartWorker(worker As Object)
            ' RunWorkerAsync throws InvalidOperationException on a busy worker, so check
            ' IsWorkerBusy first.
            DirectCast(worker, BackgroundWorker).RunWorkerAsync()
        End Sub

        ' The grid, always passed as the grid itself except where a rows collection is named.
        Friend Shared Function GetGridRows(grid As Object) As Object
            Return DirectCast(grid, DataGridView).Rows
        End Function

        Friend Shared Function GetGridRowCount(grid As Object) As Integer
            ' With AllowUserToAddRows on, Rows.Count includes the empty new-row line at the
            ' bottom, so a grid with 5 data rows reports 6.
            Return DirectCast(grid, DataGridView).Rows.Count
        End Function

        Friend Shared Function GetRowCollectionCount(rows As Object) As Integer
            ' The same count, taken from a rows collection already fetched with GetGridRows.
            Return DirectCast(rows, DataGridViewRowCollection).Count
        End Function

        Friend Shared Function GetGridRowAt(rows As Object, index As Integer) As Object
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException.
            Return DirectCast(rows, DataGridViewRowCollection)(index)
        End Function

        Friend Shared Function GetRowHeaderCell(row As Object) As Object
            ' Passing the header cell to SetCellValue sets the text shown in that row's header.
            Return DirectCast(row, DataGridViewRow).HeaderCell
        End Function

        Friend Shared Sub SetCellValue(cell As Object, value As Object)
            ' Value is typed Object, so any type is accepted here; conversion to the column's type
            ' is left to the grid.
            DirectCast(cell, DataGridViewCell).Value = value
        End Sub

        Friend Shared Function GetSelectedRows(grid As Object) As Object
            Return DirectCast(grid, DataGridView).SelectedRows
        End Function

        Friend Shared Function GetSelectedRowAt(rows As Object, index As Integer) As Object
            ' The order of SelectedRows need not match the grid's row order; use GetBandIndex to
            ' get a row's position in the grid.
            Return DirectCast(rows, DataGridViewSelectedRowCollection)(index)
        End Function

        Friend Shared Function GetBandIndex(band As Object) As Integer
            ' Index is the band's position in the grid, or -1 for a band that is not in a grid,
            ' such as the RowTemplate.
            Return DirectCast(band, DataGridViewBand).Index
        End Function

        Friend Shared Sub ClearGridSelection(grid As Object)
            ' Clears selected cells, rows and columns; the current cell is kept.
            DirectCast(grid, DataGridView).ClearSelection()
        End Sub

        Friend Shared Function GetGridDataSource(grid As Object) As Object
            ' Nothing for an unbound grid. AppendRecordRow tells the two layouts apart by whether
            ' this is a DataTable.
            Return DirectCast(grid, DataGridView).DataSource
        End Function

        Friend Shared Function GetColumnHeadersHeight(grid As Object) As Integer
            Return DirectCast(grid, DataGridView).ColumnHeadersHeight
        End Function

        Friend Shared Function GetGridRowTemplate(grid As Object) As Object
            ' The RowTemplate is not in the grid itself; its height is the default for new rows
            ' and is read with GetRowHeight.
            Return DirectCast(grid, DataGridView).RowTemplate
        End Function

        Friend Shared Function GetRowHeight(row As Object) As Integer
            Return DirectCast(row, DataGridViewRow).Height
        End Function

        Friend Shared Sub SetRowHeight(row As Object, value As Integer)
            DirectCast(row, DataGridViewRow).Height = value
        End Sub

        Friend Shared Sub SetRowReadOnly(row As Object, value As Boolean)
            ' A read-only row refuses edits in all its cells, whatever the columns' own settings.
            DirectCast(row, DataGridViewRow).ReadOnly = value
        End Sub

        Friend Shared Function GetControlHeight(control As Object) As Integer
            Return DirectCast(control, Control).Height
        End Function

        ' The connection: the user's login, open, the open connection, close.
        Friend Shared Sub ApplyItem(client As App.MySql.MySqlConnector, args As Object)
            ' ListedRowTail uses the four connection wrappers in this order: ApplyItem, IsReady,
            ' ReadDataValue, then IsDataEnabled after the lookup.
            client.BuildConnectionString(CType(args, fs.CommandArgs))
        End Sub

        Friend Shared Function IsReady(manager As DataAccess2.ConnectionManager) As Boolean
            Return manager.TestConnection()
        End Function

        Friend Shared Function ReadDataValue(manager As DataAccess2.ConnectionManager) As Object
            Return manager.GetMySqlConnection()
        End Function

        Friend Shared Sub IsDataEnabled(manager As DataAccess2.ConnectionManager)
            manager.CheckConnectionState()
        End Sub

        ''' <summary>
        ''' Adds a saved record to the grid. The grid holds either the 20 columns of
        ''' WriteColumnHeaders (label first) or, once a range is listed, the bound 支出流水 rows.
        ''' </summary>
        Private Sub AppendRecordRow(record As TimestampRecord)
            ' TryCast gives Nothing both for an unbound grid and for a data source of any other
            ' type, and either case takes the Rows.Add branch. DataGridView refuses Rows.Add once
            ' bound, so that branch needs the grid to be unbound.
            Dim table As DataTable = TryCast(DataGridView1.DataSource, DataTable)
            If table Is Nothing Then
                ' An unbound row gets the label, then the timestamp formatted with StringTable
                ' text 6240, then ListedRowValues minus its first three (ID, timestamp, label),
                ' that is Title to Comment. That makes 2 + 18 = 20 values, one per column.
                DataGridView1.Rows.Add(New Object() {record.Label, Format(record.Timestamp, Localization.StringTable.GetText(6240))}.Concat(ListedRowValues(record).Skip(3)).ToArray())
            Else
                ' NewRow builds a row with the table's schema and defaults; nothing shows until
                ' the Rows.Add below.
                Dim row As DataRow = table.NewRow()
                ' The 21 values plus the 2 from ListedRowTail make 23, and 0 is passed as 已结算.
                ' ItemArray throws ArgumentException if the table has fewer than 23 columns and
                ' leaves any further columns at their defaults.
                row.ItemArray = ListedRowValues(record).Concat(ListedRowTail(record, 0)).ToArray()
                ' Adding to the bound table makes the grid show the row through its binding.
                table.Rows.Add(row)
            End If
        End Sub

        ' A bound 支出流水 row's values: the ID (the code), then the record's fields in the order
        ' ReadRecord takes them.
        Private Shared Function ListedRowValues(record As TimestampRecord) As Object()
            ' 21 values in all: Label appears twice, first as the ID and again as the field after
            ' the timestamp.
            Return {record.Label, record.Timestamp, record.Label, record.Title, record.Notes, record.Rate, record.Source, record.Target, record.Owner, record.Region, record.Author, record.Category, record.Weight, record.Offset, record.Ratio, record.Scale, record.Kind, record.Margin, record.Padding, record.Depth, record.Comment}
        End Function

        ' The two columns a bound row has after those: 已结算 (Nothing keeps an edited row's) and the
        ' name of the record's account (帐户ID), read on a connection of the screen's own.
        Private Shared Function ListedRowTail(record As TimestampRecord, settled As Object) As Object()
            ' Each call builds and closes its own manager, so appending many records opens one
            ' connection per record.
            Dim conn As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.MySql)
            ApplyItem(conn.MySqlClient, aj.AppContext.UserConnectionArgs)
            ' The test result is not checked; the lookup runs either way.
            IsReady(conn)
            ' Assigning to the function name instead of using Return lets the closing call on the
            ' next line run before the array is handed back. record.Notes is the key given to the
            ' account-name lookup.
            ListedRowTail = {settled, App.Data4.DataAccess5.ReadAccountName(record.Notes, ReadDataValue(conn))}
            IsDataEnabled(conn)
        End Function
    End Class
End Namespace
