' A window that loads a report for a month range chosen in two toolbar date pickers and shows it
' in a detail grid under a separate header grid. Loading runs on a background worker. The worker
' binds the detail table through the UI thread and stores a header record in a shared field, which
' the completion handler then copies into the header grid's column titles. After a successful
' load, a blank filler row pads the detail grid to its full height. Row headers, selection and
' header-grid column widths are kept in step with the detail grid.
Namespace GridReports
Class ReportGridForm


    ''' <summary>
    ''' Typed as Object but only ever holds a TimestampRecord; it starts as an empty record so the
    ''' casts in SetTableHeader have something to read before the first load, and DoWork replaces
    ''' it.
    ''' </summary>
    Dim mainTable As Object = New Timing.TimestampRecord()
    Dim bosDatePicker As Object = New System.Windows.Forms.DateTimePicker()
    Dim eosDatePicker As Object = New System.Windows.Forms.DateTimePicker()
#Region "initialize"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        '时间控件
        bosDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        bosDatePicker.CustomFormat = "yyyy-MM"
        bosDatePicker.Width = 155
        ' Each insert shifts the items after it, so an original strip [a, b, c] becomes [a,
        ' picker1, b, picker2, c], and each picker follows an existing item.
        ToolStrip1.Items.Insert(1, New System.Windows.Forms.ToolStripControlHost(bosDatePicker))
        eosDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        eosDatePicker.CustomFormat = "yyyy-MM"
        eosDatePicker.Width = 155
        ToolStrip1.Items.Insert(3, New System.Windows.Forms.ToolStripControlHost(eosDatePicker))
    End Sub

#End Region
#Region "事件"


    Private Sub Form_Close(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the main form's GridViewReady flag when this window closes.
        Global.App.Forms3.MainForm.GridViewReady = False
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim startDate As Date
        '进度条
        MyProgress1.SetTarget(Panel2)
        startDate = CDate(Format(bosDatePicker.Value, ""))
        bosDatePicker.Value = CStr(startDate) & ""
        eosDatePicker.Value = CStr(startDate) & ""

        InitDataGridView2()

        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' Same start sequence as the reload button; the IsBusy check keeps a second load from
        ' starting while one is still running.
        If BackgroundWorker1.IsBusy <> True Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("正在加载")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub


    ''' <summary>
    ''' Called through Invoke from DoWork, which passes the table as the first argument so the
    ''' binding happens on the UI thread.
    ''' </summary>
    Private Sub SetData(ByVal arg As DataTable, ByVal e As System.EventArgs)

        DataGridView1.DataSource = arg
    End Sub

    ''' <summary>
    ''' Reloads with the current picker values, using the same progress and worker steps as
    ''' Form_Load.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If BackgroundWorker1.IsBusy <> True Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("正在加载")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim exported As Boolean
        Dim messageForm As App.TitleBar.BorderlessForm
        exported = DataExport.ExcelExporter.ExportWithSaveDialog(DataGridView1, "ReportGridForm")
        ' The message form is shown only when the exporter reports success; a cancelled or failed
        ' export shows nothing.
        If exported Then
            messageForm = New App.TitleBar.BorderlessForm("ExportMessage", "ExportTitle")
            messageForm.ShowDialog()
        End If
    End Sub

#End Region
#Region "方法"
    ''' <summary>
    ''' Builds 20 columns named "0" to "19" with blank titles, none sortable. SetTableHeader later
    ''' fills the titles of columns 4, 11, 12, 13, 14 and 16, and ColumnWidthChanged matches these
    ''' columns to the detail grid by index.
    ''' </summary>
    Private Sub InitDataGridView2()
        Dim lastIndex, i As Integer
        DataGridView2.Columns.Clear()
        DataGridView2.DataSource = Nothing
        DataGridView2.Columns.Add(CStr(0), "")
        DataGridView2.Columns.Add(CStr(1), "")
        DataGridView2.Columns.Add(CStr(2), "")
        DataGridView2.Columns.Add(CStr(3), "")
        DataGridView2.Columns.Add(CStr(4), "")
        DataGridView2.Columns.Add(CStr(5), "")
        DataGridView2.Columns.Add(CStr(6), "")
        DataGridView2.Columns.Add(CStr(7), "")
        DataGridView2.Columns.Add(CStr(8), "")
        DataGridView2.Columns.Add(CStr(9), "")
        DataGridView2.Columns.Add(CStr(10), "")
        DataGridView2.Columns.Add(CStr(11), "")
        DataGridView2.Columns.Add(CStr(12), "")
        DataGridView2.Columns.Add(CStr(13), "")
        DataGridView2.Columns.Add(CStr(14), "")
        DataGridView2.Columns.Add(CStr(15), "")
        DataGridView2.Columns.Add(CStr(16), "")
        DataGridView2.Columns.Add(CStr(17), "")
        DataGridView2.Columns.Add(CStr(18), "")
        DataGridView2.Columns.Add(CStr(19), "")
        lastIndex = DataGridView2.Columns.Count - 1
        For i = 0 To lastIndex
            DataGridView2.Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i
        DataGridView2.TopLeftHeaderCell.Value = "Header"
    End Sub

    ''' <summary>
    ''' Sizes the filler row so the rows fill the grid. For example, with height 400, header 30 and
    ''' row height 22: if the filler is alone (RowCount 1), it gets 400-30-0-2 = 368. With RowCount
    ''' 11, 30+220 = 250 fits, so it gets 400-30-220-2 = 148. With RowCount 20, 30+418 exceeds 400,
    ''' so it shrinks to 10.
    ''' </summary>
    Private Sub SetRowLayout()
        Dim headerHeight, rowHeight, lastRow As Integer
        headerHeight = DataGridView1.ColumnHeadersHeight
        rowHeight = DataGridView1.RowTemplate.Height

        Try
            ' Appends a blank filler row that pads the grid to its full height. RowsAdded,
            ' SelectionChanged and the height logic below all treat the last row as this filler.
            ' After a failed load (no table, or one without columns) no filler is added.
            DataGridView1.DataSource.Rows.Add("")
            lastRow = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                DataGridView1.Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i
        Catch ex As Exception

        End Try

        Try
            ' lastRow is also 0 when the first Try failed, because it then keeps its default
            ' value.
            If lastRow = 0 Then
                DataGridView1.Rows.Item(lastRow).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                DataGridView1.Rows.Item(lastRow).ReadOnly = True
            Else
                ' The row that was last before the filler was added returns to a normal, editable
                ' data row.
                DataGridView1.Rows.Item(lastRow - 1).ReadOnly = False
                DataGridView1.Rows.Item(lastRow - 1).Height = rowHeight
                If headerHeight + (DataGridView1.RowCount - 1) * rowHeight > DataGridView1.Height Then
                    DataGridView1.Rows.Item(lastRow).Height = 10
                    DataGridView1.Rows.Item(lastRow).ReadOnly = True
                Else
                    DataGridView1.Rows.Item(lastRow).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                    DataGridView1.Rows.Item(lastRow).ReadOnly = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "模块"

    ''' <summary>
    ''' Runs on the worker thread. e.Result is set only when the connection test passes; otherwise
    ''' it stays Nothing, CBool gives False, and the completion handler skips the header and layout
    ''' steps.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim speedCalculator As New DataAccess2.ConnectionManager(JobCatalog.JobMode.ThreeDaysWayBill)
        speedCalculator.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        If speedCalculator.TestConnection() Then
            Me.Invoke(New EventHandler(AddressOf SetData), New Object() {ValueBuilder.GetDetailTable(bosDatePicker, eosDatePicker, speedCalculator.GetMySqlConnection()), EventArgs.Empty})
            ' Stored in the shared field rather than applied here, because SetTableHeader changes
            ' controls and runs later on the UI thread.
            mainTable = ValueBuilder.GetHeaderRecord(bosDatePicker, eosDatePicker, speedCalculator.GetMySqlConnection())
            e.Result = True
        End If
        speedCalculator.CheckConnectionState()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns. When the load succeeded, the header record and
    ''' the bound table are in place before these steps.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            SetTableHeader()
            SetRowLayout()
        End If
        MyProgress1.SetActive(False)
    End Sub


#End Region
    ''' <summary>
    ''' Copies six values from the stored header record into the header grid's column titles. Any
    ''' failure, such as too few columns, is swallowed and leaves the titles unchanged.
    ''' </summary>
    Private Sub SetTableHeader()
        Try
            DataGridView2.Columns.Item(4).HeaderText = CType(mainTable, Timing.TimestampRecord).Rate.ToString()
            DataGridView2.Columns.Item(11).HeaderText = CType(mainTable, Timing.TimestampRecord).Weight.ToString()
            DataGridView2.Columns.Item(12).HeaderText = CType(mainTable, Timing.TimestampRecord).Offset.ToString()
            DataGridView2.Columns.Item(13).HeaderText = CType(mainTable, Timing.TimestampRecord).Ratio.ToString()
            DataGridView2.Columns.Item(14).HeaderText = CType(mainTable, Timing.TimestampRecord).Scale.ToString()
            DataGridView2.Columns.Item(16).HeaderText = CType(mainTable, Timing.TimestampRecord).Margin.ToString()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView1_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Count - 2 leaves the last row, the filler, unnumbered. With 5 rows, j runs from 0 to 3
        ' and the headers read "1" to "4".
        Dim myRows As Integer = DataGridView1.Rows.Count - 2
        Dim j As Integer = 0

        Do While j <= myRows
            Dim k As Integer = j + 1
            DataGridView1.Rows.Item(j).HeaderCell.Value = k.ToString()
            j = j + 1
        Loop
    End Sub

    ''' <summary>
    ''' Renumbers every row but the last after a removal, using the same rule as RowsAdded.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved

        Dim myRows As Integer = DataGridView1.Rows.Count - 2
        Dim j As Integer = 0

        Do While j <= myRows
            Dim k As Integer = j + 1
            DataGridView1.Rows.Item(j).HeaderCell.Value = k.ToString()
            j = j + 1
        Loop
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        Try
            ' Keeps the filler row from showing as selected. With nothing selected, Item(0) throws
            ' and the exception is swallowed.
            If DataGridView1.SelectedRows.Item(0).Index = DataGridView1.Rows.Count - 1 Then
                DataGridView1.ClearSelection()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies each detail column's width to the header column with the same index. The header
    ''' grid's last column takes the leftover space: with width 800, row-header width 40 and 600 in
    ''' the other columns, it gets 160.
    ''' </summary>
    Private Sub DataGridView1_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged

        Dim colWidth As Double = 0

        Try
            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                If Not (i = DataGridView1.Columns.Count - 1) Then
                    colWidth += DataGridView1.Columns.Item(i).Width
                    DataGridView2.Columns.Item(i).Width = DataGridView1.Columns.Item(i).Width
                Else
                    DataGridView2.Columns.Item(i).Width = CInt(DataGridView2.Width - colWidth - DataGridView2.RowHeadersWidth)
                End If
            Next i

        Catch ex As Exception

        End Try

    End Sub


End Class
End Namespace
