' Loads a detail table and a header record for the range chosen in two date pickers in the tool
' strip, on a background worker, and shows them in two grids kept in column alignment. A load
' starts when the form loads and again on the refresh button. DoWork binds the detail table to
' DataGridView1 through Invoke and stores the header record in saveparams. On completion,
' setheader writes header values into DataGridView2's captions, and kkps appends a read-only
' filler row that stretches to the grid's bottom. DataGridView2 copies DataGridView1's column
' widths on every change.
Namespace DataReports
Class DataReportForm

    ''' <summary>
    ''' Declared without a type, so it is Object and setheader must cast it; it is written by DoWork
    ''' on the worker thread and read only after completion on the UI thread.
    ''' </summary>
    Private saveparams = New hr.BoardRecord
    ''' <summary>
    ''' Both pickers are passed, in this order, to both DataResolver queries; the constructor hosts
    ''' them in the tool strip.
    ''' </summary>
    Private dates = New System.Windows.Forms.DateTimePicker
    Private datei = New System.Windows.Forms.DateTimePicker

    Public Sub New()
        InitializeComponent()

        dates.Format = DateTimePickerFormat.Custom
        dates.CustomFormat = ""
        dates.Width = 155
        Me.ToolStrip1.Items.Insert(1, New ToolStripControlHost(dates))

        datei.Format = DateTimePickerFormat.Custom
        datei.CustomFormat = ""
        datei.Width = 155
        ' Index 3 counts the picker already inserted at 1, so the two pickers end up separated by
        ' one original item.
        Me.ToolStrip1.Items.Insert(3, New ToolStripControlHost(datei))
    End Sub

    Private Sub InitializeGrid()
        ' Twenty fixed unbound columns are built; setheader writes to indexes 4, 11 to 14 and 16,
        ' and the width handler copies widths by index, so this count must cover those indexes.
        Me.DataGridView2.Columns.Clear()
        Me.DataGridView2.DataSource = Nothing

        Me.DataGridView2.Columns.Add(CStr(0), "")
        Me.DataGridView2.Columns.Add(CStr(1), "")
        Me.DataGridView2.Columns.Add(CStr(2), "")
        Me.DataGridView2.Columns.Add(CStr(3), "")
        Me.DataGridView2.Columns.Add(CStr(4), "")
        Me.DataGridView2.Columns.Add(CStr(5), "")
        Me.DataGridView2.Columns.Add(CStr(6), "")
        Me.DataGridView2.Columns.Add(CStr(7), "")
        Me.DataGridView2.Columns.Add(CStr(8), "")
        Me.DataGridView2.Columns.Add(CStr(9), "")
        Me.DataGridView2.Columns.Add(CStr(10), "")
        Me.DataGridView2.Columns.Add(CStr(11), "")
        Me.DataGridView2.Columns.Add(CStr(12), "")
        Me.DataGridView2.Columns.Add(CStr(13), "")
        Me.DataGridView2.Columns.Add(CStr(14), "")
        Me.DataGridView2.Columns.Add(CStr(15), "")
        Me.DataGridView2.Columns.Add(CStr(16), "")
        Me.DataGridView2.Columns.Add(CStr(17), "")
        Me.DataGridView2.Columns.Add(CStr(18), "")
        Me.DataGridView2.Columns.Add(CStr(19), "")

        For i As Integer = 0 To Me.DataGridView2.Columns.Count - 1
            Me.DataGridView2.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Me.DataGridView2.TopLeftHeaderCell.Value = ""
    End Sub

    Private Sub Kwindow_Form_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Global.App.Forms3.MainForm.ChartViewReady = False
    End Sub


    Private Sub Kwindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MyProgress1.SetTarget(Me.Panel2)

        ' Both pickers start from the same value read from dates, so the first load uses one date
        ' for both bounds.
        Dim day As DateTime = CDate(Format(dates.Value, ""))
        dates.Value = CStr(day) & ""
        datei.Value = CStr(day) & ""

        InitializeGrid()

        Me.LoadWorker.WorkerReportsProgress = True
        Me.LoadWorker.WorkerSupportsCancellation = True
        ' RunWorkerAsync throws while a run is active, so a busy worker simply skips this start.
        If Me.LoadWorker.IsBusy Then
            Exit Sub
        End If
        Me.MyProgress1.SetDuration(0)
        Me.MyProgress1.SetStatusText("")
        Me.MyProgress1.PositionStatusLabel()
        Me.MyProgress1.SetActive(True)
        Me.LoadWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The EventHandler-shaped signature lets DoWork marshal the binding onto the UI thread with
    ''' Invoke; rebinding raises RowsAdded, which renumbers the row headers.
    ''' </summary>
    Private Sub MygridBind(ByVal table As System.Data.DataTable, ByVal e As System.EventArgs)

        Me.DataGridView1.DataSource = table

    End Sub


    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles LoadWorker.DoWork
        Dim f As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Query)
        f.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        Dim upd As Boolean = f.TestConnection
        ' When the connection test fails, e.Result stays Nothing, CBool turns it into False, and
        ' completion skips setheader and kkps.
        If upd Then
            Me.Invoke(New EventHandler(AddressOf MygridBind), New Object() {hm.DataResolver.GetDetailTable(dates, datei, f.GetMySqlConnection), EventArgs.Empty})
            saveparams = hm.DataResolver.GetHeaderRecord(dates, datei, f.GetMySqlConnection)
            e.Result = True
        End If
        ' Runs whether or not the load succeeded.
        f.CheckConnectionState()
    End Sub

    ''' <summary>
    ''' This runs on the UI thread after DoWork. When the load succeeded, saveparams is already set
    ''' when setheader reads it.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles LoadWorker.RunWorkerCompleted
        ' Reading e.Result when e.Error is set rethrows the error, so the error check must come
        ' first.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            setheader()

            kkps()
        End If

        ' The progress display is turned off in every outcome, including errors.
        Me.MyProgress1.SetActive(False)
    End Sub

    Private Sub setheader()

        ' Any exception here is swallowed, so captions set before the failure keep their new
        ' values and the rest keep their old ones.
        Try
            Me.DataGridView2.Columns(4).HeaderText = CType(saveparams, hr.BoardRecord).Rate.ToString()
            Me.DataGridView2.Columns(11).HeaderText = CType(saveparams, hr.BoardRecord).Weight.ToString()
            Me.DataGridView2.Columns(12).HeaderText = CType(saveparams, hr.BoardRecord).Offset.ToString()
            Me.DataGridView2.Columns(13).HeaderText = CType(saveparams, hr.BoardRecord).Ratio.ToString()
            Me.DataGridView2.Columns(14).HeaderText = CType(saveparams, hr.BoardRecord).Scale.ToString()
            Me.DataGridView2.Columns(16).HeaderText = CType(saveparams, hr.BoardRecord).Margin.ToString()
        Catch es As Exception
        End Try
    End Sub

    Private Sub datagrid_rowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded

        Dim coll As New DataGridViewTextBoxColumn

        ' Stopping at Count - 2 leaves the last row, the filler or new-row line, unnumbered; with
        ' three data rows plus that row the headers read 1, 2, 3.
        For a As Integer = 0 To Me.DataGridView1.Rows.Count - 2
            Dim b As Integer = a + 1
            Me.DataGridView1.Rows(a).HeaderCell.Value = b.ToString()
        Next

    End Sub


    Private Sub datagrid_rowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved

        Dim coll As New DataGridViewTextBoxColumn

        For a As Integer = 0 To Me.DataGridView1.Rows.Count - 2
            Dim b As Integer = a + 1
            Me.DataGridView1.Rows(a).HeaderCell.Value = b.ToString()
        Next

    End Sub


    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        Try


            ' SelectedRows(0) throws when nothing is selected, which the empty catch absorbs;
            ' clearing keeps the last row from showing as selected.
            Dim Selrow As Boolean = (Me.DataGridView1.SelectedRows(0).Index = Me.DataGridView1.Rows.Count - 1)
            If Selrow Then
                Me.DataGridView1.ClearSelection()
            End If


        Catch es As Exception
        End Try
    End Sub


    Private Sub kkps()

        ' The sizing assumes every data row has the template height, so the filler's height is
        ' what remains of the grid below the header and the data rows.
        Dim bototkm As Integer = Me.DataGridView1.ColumnHeadersHeight
        Dim outtopkm As Integer = Me.DataGridView1.RowTemplate.Height
        Dim tooHigh As Boolean

        Dim nums As Integer

        Try
            ' DataSource is late-bound here, so it must be a table with a Rows collection. After a
            ' failed load (no table, or one without columns) no filler is added.
            Me.DataGridView1.DataSource.Rows.Add("")
            ' nums is the index of the filler just added, which is also the number of data rows
            ' above it.
            nums = Me.DataGridView1.RowCount - 1
            For u As Integer = 0 To Me.DataGridView1.Columns.Count - 1
                Me.DataGridView1.Columns(u).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch es As Exception
        End Try

        Try
            ' With no data rows the filler takes the whole body; for a 300 pixel grid with a 25
            ' pixel header it gets 300 - 25 - 0 - 2 = 273.
            If nums = 0 Then
                Me.DataGridView1.Rows(nums).Height = Me.DataGridView1.Height - bototkm - (Me.DataGridView1.RowCount - 1) * outtopkm - 2
                Me.DataGridView1.Rows(nums).ReadOnly = True
            Else
                Me.DataGridView1.Rows(nums - 1).ReadOnly = False
                Me.DataGridView1.Rows(nums - 1).Height = outtopkm
                ' Example: header 25, template 22, five data rows, grid 300 gives 25 + 110 = 135,
                ' not too high, so the filler gets 300 - 25 - 110 - 2 = 163; past the grid height
                ' it shrinks to 10 pixels.
                tooHigh = bototkm + (Me.DataGridView1.RowCount - 1) * outtopkm > Me.DataGridView1.Height
                If tooHigh Then
                    Me.DataGridView1.Rows(nums).Height = 10
                    Me.DataGridView1.Rows(nums).ReadOnly = True
                Else
                    Me.DataGridView1.Rows(nums).Height = Me.DataGridView1.Height - bototkm - (Me.DataGridView1.RowCount - 1) * outtopkm - 2
                    Me.DataGridView1.Rows(nums).ReadOnly = True
                End If
            End If
        Catch es As Exception
        End Try


    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        Dim z As Boolean
        Dim h_totalcolumn As Double = 0
        Try

            For i As Integer = 0 To Me.DataGridView1.Columns.Count - 1
                ' Every column but the last copies its width; the last takes what is left of
                ' DataGridView2.
                z = Not (i = Me.DataGridView1.Columns.Count - 1)
                If z Then
                    h_totalcolumn = h_totalcolumn + Me.DataGridView1.Columns(i).Width
                    Me.DataGridView2.Columns(i).Width = Me.DataGridView1.Columns(i).Width
                Else
                    ' Example: widths 100 and 80 before the last column, DataGridView2 400 wide
                    ' with 41 pixel row headers give a last column of 400 - 180 - 41 = 179.
                    Me.DataGridView2.Columns(i).Width = CInt(Me.DataGridView2.Width - h_totalcolumn - Me.DataGridView2.RowHeadersWidth)
                End If
            Next


        Catch es As Exception
        End Try

    End Sub


    ''' <summary>
    ''' This repeats the start sequence of Kwindow_Load but leaves the grid and pickers as they are,
    ''' so old captions remain until setheader overwrites them.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.LoadWorker.WorkerReportsProgress = True
        Me.LoadWorker.WorkerSupportsCancellation = True
        If Me.LoadWorker.IsBusy Then
            Exit Sub
        End If
        Me.MyProgress1.SetDuration(0)
        Me.MyProgress1.SetStatusText("")
        Me.MyProgress1.PositionStatusLabel()
        Me.MyProgress1.SetActive(True)
        Me.LoadWorker.RunWorkerAsync()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim exported As Boolean = DataExport.ExcelExporter.ExportWithSaveDialog(Me.DataGridView1, "")
        ' The borderless dialog appears only when the exporter reports success.
        If exported Then
            Dim tip As New App.TitleBar.BorderlessForm("", "")
            tip.ShowDialog()
        End If
    End Sub

End Class
End Namespace
