Imports DataAccess2
Imports Database
Imports App.TitleBar

Namespace hx
Friend Class ToolbarData

    Dim MySheetNewName As String = ""
    ''' <summary>
    ''' Declared As Object, so every member access on this picker is late bound. It is added to the
    ''' toolbar in the constructor, read on a worker thread by GetTableByDateRange and read by
    ''' Label8_Click when it builds filterSql.
    ''' </summary>
    Dim dtpStart As Object = New DateTimePicker
    Dim dtpEnd As Object = New DateTimePicker
    ''' <summary>
    ''' Rebuilt by Label8_Click on the UI thread and read once by BackgroundWorker3_DoWork. It holds
    ''' the escaped text from the six input boxes, plus the date range when RadioButton1 is checked.
    ''' </summary>
    Dim filterSql As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtpStart.Format = DateTimePickerFormat.Custom
        dtpStart.CustomFormat = ""
        dtpStart.Width = 155
        ' Index 1 places the start picker after the designer's first item. The end picker's index
        ' 3 is counted after that insert, so [A,B,C] becomes [A,start,B,end,C]. ToolStrip1 must
        ' already hold at least two items, or the second Insert throws.
        ToolStrip1.Items.Insert(1, New ToolStripControlHost(dtpStart))
        dtpEnd.Format = DateTimePickerFormat.Custom
        dtpEnd.CustomFormat = ""
        dtpEnd.Width = 155
        ToolStrip1.Items.Insert(3, New ToolStripControlHost(dtpEnd))

    End Sub

    Private Sub CostAreadiff_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears the shared flag on MainForm when this form closes.
        Global.App.Forms3.MainForm.ToolbarViewReady = False
    End Sub

    Private Sub CostAreadiff_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MyProgress1.SetTarget(Panel2)
        ' Both pickers end up with the same value, built from a string round trip of the start
        ' picker's current value. Then the first query starts, just as ToolStripButton4 starts it.
        Dim firstDay As DateTime = CDate(Format(dtpStart.Value, ""))
        dtpStart.Value = CStr(firstDay) & ""
        dtpEnd.Value = CStr(firstDay) & ""
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' RunWorkerAsync throws InvalidOperationException if the worker is already running, so a
        ' load or click during a query starts nothing.
        If Not BackgroundWorker1.IsBusy Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The signature matches EventHandler, so Me.Invoke can marshal it from a worker thread. The
    ''' table arrives as the sender argument, and binding it replaces whatever the grid showed
    ''' before.
    ''' </summary>
    Private Sub ShowData(ByVal dt As DataTable, ByVal e As EventArgs)
        DataGridView1.DataSource = dt
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim conn As New ConnectionManager(Global.fv.JobCatalog.JobMode.MySql)
        conn.MySqlClient.BuildConnectionString(Global.aj.AppContext.UserConnectionArgs)
        If conn.TestConnection() Then
            ' The query runs on the worker thread while the argument array is being built. Only
            ' the binding goes through Invoke, which blocks until the grid is bound, so e.Result
            ' is set afterwards.
            Me.Invoke(New EventHandler(AddressOf ShowData), New Object() {DataQueries.GetTableByDateRange(dtpStart, dtpEnd, conn.GetMySqlConnection()), EventArgs.Empty})
            e.Result = True
        End If
        ' Reached whether or not the connection test passed. If the query throws, control leaves
        ' DoWork first and the exception arrives as e.Error.
        conn.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            MyPro()
        End If
        MyProgress1.SetActive(False)
    End Sub

    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Stopping at Count - 2 leaves the last row unnumbered, since it is the filler from MyPro
        ' or the grid's new row. With 4 rows, the headers read 1, 2, 3. The whole grid is
        ' renumbered on each add.
        For i As Integer = 0 To DataGridView1.Rows.Count - 2 Step 1
            With DataGridView1.Rows.Item(i)
                .HeaderCell.Value = (i + 1).ToString
            End With
        Next
    End Sub

    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Same renumbering after removals, so numbers stay contiguous.
        For i As Integer = 0 To DataGridView1.Rows.Count - 2 Step 1
            With DataGridView1.Rows.Item(i)
                .HeaderCell.Value = (i + 1).ToString
            End With
        Next
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        Try
            Dim iRows As Boolean
            ' With no selection, SelectedRows.Item(0) throws and the empty Catch ignores it.
            ' Otherwise, selecting the last (filler) row clears the selection.
            iRows = DataGridView1.SelectedRows.Item(0).Index = DataGridView1.Rows.Count - 1
            If iRows = True Then
                DataGridView1.ClearSelection()
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton4.Click
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        ' Copied here on the UI thread so BackgroundWorker2_DoWork reads a string, not the text
        ' box.
        MySheetNewName = ToolStripTextBox1.Text.Trim
        BackgroundWorker2.WorkerReportsProgress = True
        BackgroundWorker2.WorkerSupportsCancellation = True
        If Not BackgroundWorker2.IsBusy Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim conn As New ConnectionManager(Global.fv.JobCatalog.JobMode.MySql)
        conn.MySqlClient.BuildConnectionString(Global.aj.AppContext.UserConnectionArgs)
        If conn.TestConnection() Then
            ' Same flow as BackgroundWorker1_DoWork, but the rows are chosen by the toolbar text
            ' instead of the date pickers.
            Me.Invoke(New EventHandler(AddressOf ShowData), New Object() {DataQueries.GetTableByFilter(MySheetNewName, conn.GetMySqlConnection()), EventArgs.Empty})
            e.Result = True
        End If
        conn.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            MyPro()
        End If
        MyProgress1.SetActive(False)
    End Sub

    Private Sub MyPro()
        Dim headerHeight As Integer = DataGridView1.ColumnHeadersHeight
        Dim rowHeight As Integer = DataGridView1.RowTemplate.Height
        Try
            ' No filler is added after a failed load (no table, or one without columns), or when the
            ' first column takes no text, as phy's number phyCode does not.
            DataGridView1.DataSource.Rows.Add("")
            Dim lastRow As Integer = DataGridView1.RowCount - 1
            If lastRow = 0 Then
                ' An empty table leaves only the filler, which takes the grid height less the
                ' header and 2 px. With a height of 300 and a header of 25, it is 273.
                DataGridView1.Rows.Item(lastRow).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                DataGridView1.Rows.Item(lastRow).ReadOnly = True
            Else
                ' Puts the row just before the filler back to the template height and makes it
                ' editable again.
                DataGridView1.Rows.Item(lastRow - 1).ReadOnly = False
                DataGridView1.Rows.Item(lastRow - 1).Height = rowHeight
                ' Example: height 300, header 25, row 22. Five data rows plus the filler give
                ' RowCount 6. Then 25 + 5*22 = 135 fits, so the filler gets 300 - 25 - 110 - 2 =
                ' 163. With 20 data rows, 465 exceeds 300 and the filler shrinks to 10.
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

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton2.Click
        ' The confirmation dialog appears only when the exporter reports success, so a cancelled
        ' save shows nothing.
        If Global.DataExport.ExcelExporter.ExportWithSaveDialog(DataGridView1, "") Then
            Dim msg As New BorderlessForm("", "")
            msg.ShowDialog()
        End If
    End Sub

    Private Sub Label7_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Label7.MouseEnter
        Label7.ForeColor = Color.White
        ' Hover raises red and green by 30 over the resting color set in MouseLeave. Label8 uses
        ' the same pair.
        Label7.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub Label7_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Label7.MouseLeave
        Label7.ForeColor = Color.White
        Label7.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    Private Sub Label8_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Label8.MouseEnter
        Label8.ForeColor = Color.White
        Label8.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub Label8_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Label8.MouseLeave
        Label8.ForeColor = Color.White
        Label8.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    ''' <summary>
    ''' Empties only the six text boxes. The radio button, the pickers and the grid are left as they
    ''' are, and no query runs.
    ''' </summary>
    Private Sub ClearInputs()
        MyTextBox1.Text = ""
        MyTextBox2.Text = ""
        MyTextBox3.Text = ""
        MyTextBox4.Text = ""
        MyTextBox5.Text = ""
        MyTextBox6.Text = ""
    End Sub

    Private Sub Label7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label7.Click
        ClearInputs()
    End Sub

    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim conn As New ConnectionManager(Global.fv.JobCatalog.JobMode.MySql)
        conn.MySqlClient.BuildConnectionString(Global.aj.AppContext.UserConnectionArgs)
        If conn.TestConnection() Then
            ' Same flow as the other workers, with the rows chosen by the filterSql built in
            ' Label8_Click.
            Me.Invoke(New EventHandler(AddressOf ShowData), New Object() {DataQueries.GetTableByKey(filterSql, conn.GetMySqlConnection()), EventArgs.Empty})
            e.Result = True
        End If
        conn.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            MyPro()
        End If
        MyProgress1.SetActive(False)
    End Sub

    Private Function SqlText(ByVal value As String) As String
        ' Doubles backslashes and single quotes so typed text stays inside a quoted literal. MySQL
        ' treats a backslash as an escape character in strings by default. For example, O'Neil\x
        ' becomes O''Neil\\x.
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub Label8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label8.Click
        ' Uses And, which does not short-circuit, so all six boxes are checked. A checked
        ' RadioButton1 with every box empty still counts as no input, shows the dialog and runs no
        ' query.
        Dim noInput As Boolean = MyTextBox1.Text.Trim = "" And MyTextBox2.Text.Trim = "" And MyTextBox3.Text.Trim = "" And MyTextBox4.Text.Trim = "" And MyTextBox5.Text.Trim = "" And MyTextBox6.Text.Trim = ""
        If noInput Then
            Dim msg As New BorderlessForm("", "")
            msg.ShowDialog()
            Exit Sub
        End If
        ' Returns before filterSql is rebuilt, so a running query that reads it is not disturbed.
        If BackgroundWorker3.IsBusy Then Exit Sub
        filterSql = ""
        If RadioButton1.Checked Then
            ' The date range is added only when RadioButton1 is checked, and it always comes
            ' first.
            filterSql = "" & Format(dtpStart.Value, "") & "" & Format(dtpEnd.Value, "") & ""
        End If
        If MyTextBox1.Text.Trim <> "" Then
            ' IIf evaluates both branches. It picks the piece for a later term once filterSql
            ' already has text, and the piece for the first term otherwise. Boxes 1 to 6 append in
            ' that fixed order.
            filterSql = filterSql + IIf(filterSql.Trim <> "", "" & SqlText(MyTextBox1.Text.Trim) & "", "" & SqlText(MyTextBox1.Text.Trim) & "")
        End If
        If MyTextBox2.Text.Trim <> "" Then
            filterSql = filterSql + IIf(filterSql.Trim <> "", "" & SqlText(MyTextBox2.Text.Trim) & "", "" & SqlText(MyTextBox2.Text.Trim) & "")
        End If
        If MyTextBox3.Text.Trim <> "" Then
            filterSql = filterSql + IIf(filterSql.Trim <> "", "" & SqlText(MyTextBox3.Text.Trim) & "", "" & SqlText(MyTextBox3.Text.Trim) & "")
        End If
        If MyTextBox4.Text.Trim <> "" Then
            filterSql = filterSql + IIf(filterSql.Trim <> "", "" & SqlText(MyTextBox4.Text.Trim) & "", "" & SqlText(MyTextBox4.Text.Trim) & "")
        End If
        If MyTextBox5.Text.Trim <> "" Then
            filterSql = filterSql + IIf(filterSql.Trim <> "", "" & SqlText(MyTextBox5.Text.Trim) & "", "" & SqlText(MyTextBox5.Text.Trim) & "")
        End If
        If MyTextBox6.Text.Trim <> "" Then
            filterSql = filterSql + IIf(filterSql.Trim <> "", "" & SqlText(MyTextBox6.Text.Trim) & "", "" & SqlText(MyTextBox6.Text.Trim) & "")
        End If
        If filterSql.Trim <> "" Then
            filterSql = "" & filterSql
        End If
        BackgroundWorker3.WorkerReportsProgress = True
        BackgroundWorker3.WorkerSupportsCancellation = True
        If Not BackgroundWorker3.IsBusy Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker3.RunWorkerAsync()
        End If
    End Sub

End Class
End Namespace
