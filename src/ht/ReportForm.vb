Namespace ht
Partial Class ReportForm
    ''' <summary>
    ''' Holds the trimmed search text. It is copied from ToolStripTextBox1 on the UI thread before
    ''' BackgroundWorker2 starts, and bdata2 reads it on the worker thread.
    ''' </summary>
    Dim s1 As String = ""


    ''' <summary>
    ''' Both pickers are typed as Object, so their Format, Value and Width members are late-bound at
    ''' run time. The constructor hosts them in ToolStrip1 rather than the designer. pdn_s1 holds
    ''' the condition text that Label8_Click builds and bdata3 passes to LoadTableByKey.
    ''' </summary>
    Dim pdn_dtpicker1 As Object = New DateTimePicker, pdn_dtpicker2 As Object = New DateTimePicker, pdn_s1 As String = ""


    ''' <summary>
    ''' InitializeComponent must run first, because ToolStrip1 only exists after it and the pickers
    ''' are inserted into its Items.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        pdn_dtpicker1.Format = DateTimePickerFormat.Custom
        pdn_dtpicker1.CustomFormat = "yyyy-MM-dd"
        pdn_dtpicker1.Width = 155

        '批量添加toolstrip中的日期控件
        ToolStrip1.Items.Insert(1, New ToolStripControlHost(pdn_dtpicker1))

        pdn_dtpicker2.Format = DateTimePickerFormat.Custom
        pdn_dtpicker2.CustomFormat = "yyyy-MM-dd"
        pdn_dtpicker2.Width = 155

        ' The first insert shifted the old item 1 to index 2, so inserting at 3 leaves that item
        ' between the two pickers. Changing either index or the order of the inserts changes the
        ' toolbar layout.
        ToolStrip1.Items.Insert(3, New ToolStripControlHost(pdn_dtpicker2))
    End Sub


    Private Sub ReportForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears a flag on the main form when this form closes; the flag is not read anywhere in
        ' the code shown.
        Global.App.Forms3.MainForm.MenuViewReady = False
    End Sub


    Private Sub ReportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Points the progress display at Panel2 before any worker can switch it on.
        MyProgress1.SetTarget(Panel2)

        ' Round-trips the picker's current value through Format and CDate, using a format string
        ' from the table. sd1 keeps only what that format preserves.
        Dim sd1 As Date = CDate(Format(pdn_dtpicker1.Value, Localization.StringTable.acbo(5832)))

        ' Appending a table string makes a String, which late binding converts back to Date for
        ' Value. Both pickers start from the same day, each with its own suffix.
        pdn_dtpicker1.Value = sd1 & Localization.StringTable.acbo(5856)
        pdn_dtpicker2.Value = sd1 & Localization.StringTable.acbo(5878)

        ' The flags are set before RunWorkerAsync. The IsBusy check skips a second start, because
        ' RunWorkerAsync throws when the worker is already running.
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True

        If Me.BackgroundWorker1.IsBusy = False Then
            ' Resets and shows the progress display. btaso hides it again whether the load
            ' succeeds or fails.
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("请稍等...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            Me.BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub


    ''' <summary>
    ''' Reruns the date-range load on ToolStripButton4. Unlike Load, it does not reset the pickers,
    ''' so whatever dates the user picked are used.
    ''' </summary>
    Private Sub load1(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True

        If Me.BackgroundWorker1.IsBusy = False Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("请稍等...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            Me.BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The text is captured here on the UI thread so that bdata2 never reads the text box from the
    ''' worker thread.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        s1 = ToolStripTextBox1.Text.Trim

        Me.BackgroundWorker2.WorkerReportsProgress = True
        Me.BackgroundWorker2.WorkerSupportsCancellation = True

        If Me.BackgroundWorker2.IsBusy = False Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("请稍等...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            Me.BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Lets other code run a keyword search: it fills the box, then takes the same path as
    ''' ToolStripButton1_Click.
    ''' </summary>
    Public Sub SetSearchText(keyword As String)
        ToolStripTextBox1.Text = keyword
        s1 = ToolStripTextBox1.Text.Trim

        Me.BackgroundWorker2.WorkerReportsProgress = True
        Me.BackgroundWorker2.WorkerSupportsCancellation = True

        If Me.BackgroundWorker2.IsBusy = False Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("请稍等...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            Me.BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The signature matches EventHandler so it can be marshalled with Invoke. The table arrives as
    ''' the first (sender) argument.
    ''' </summary>
    Private Sub toulist(dt As DataTable, e As EventArgs)
        DataGridView1.DataSource = dt
    End Sub

    ''' <summary>
    ''' This runs on a worker thread and builds a new connection manager on each run. The query in
    ''' the Invoke argument list executes here, on the worker; only the DataSource assignment in
    ''' toulist runs on the UI thread.
    ''' </summary>
    Private Sub bdata(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim getd As DataAccess2.ConnectionManager

        Dim nowd As Boolean

        getd = New DataAccess2.ConnectionManager(2)
        getd.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        nowd = getd.TestConnection()

        If nowd = True Then
            Me.Invoke(New EventHandler(AddressOf toulist), New Object() {App.Data4.DataAccess5.BuildDateRangeTable(pdn_dtpicker1, pdn_dtpicker2, getd.GetMySqlConnection()), EventArgs.Empty})
            ' When the connection test fails, e.Result stays Nothing. CBool(Nothing) is False, so
            ' btaso skips dtm.
            e.Result = True
        End If

        ' Runs after both a passed and a failed test. An exception thrown earlier skips it and
        ' reaches btaso as e.Error.
        getd.CheckConnectionState()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It shows the error, or pads the grid only after a successful load,
    ''' and hides the progress display in every case.
    ''' </summary>
    Private Sub btaso(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            dtm()
        End If
        MyProgress1.SetActive(False)
    End Sub

    ''' <summary>
    ''' Same steps as bdata, but filtered by the keyword captured in s1.
    ''' </summary>
    Private Sub bdata2(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        Dim getd As DataAccess2.ConnectionManager

        Dim nowd As Boolean

        getd = New DataAccess2.ConnectionManager(2)
        getd.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        nowd = getd.TestConnection()

        If nowd = True Then
            Me.Invoke(New EventHandler(AddressOf toulist), New Object() {App.Data4.DataAccess5.LoadFilteredTable(s1, getd.GetMySqlConnection()), EventArgs.Empty})
            e.Result = True
        End If

        getd.CheckConnectionState()
    End Sub

    Private Sub btaso2(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            dtm()
        End If
        MyProgress1.SetActive(False)
    End Sub

    ''' <summary>
    ''' Same steps as bdata, using the condition text built into pdn_s1 by Label8_Click.
    ''' </summary>
    Private Sub bdata3(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork

        Dim getd As DataAccess2.ConnectionManager

        Dim nowd As Boolean

        getd = New DataAccess2.ConnectionManager(2)
        getd.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        nowd = getd.TestConnection()

        If nowd = True Then
            Me.Invoke(New EventHandler(AddressOf toulist), New Object() {App.Data4.DataAccess5.LoadTableByKey(pdn_s1, getd.GetMySqlConnection()), EventArgs.Empty})
            e.Result = True
        End If

        getd.CheckConnectionState()
    End Sub

    Private Sub btaso3(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf CBool(e.Result) Then
            dtm()
        End If
        MyProgress1.SetActive(False)
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' The confirmation dialog appears only when the export call returns True.
        If DataExport.ExcelExporter.ExportWithSaveDialog(DataGridView1, Localization.StringTable.acbo(7042)) Then
            Dim msg As New App.TitleBar.BorderlessForm(Localization.StringTable.acbo(53410), Localization.StringTable.acbo(6344))
            msg.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the row headers from 1, stopping one short of the last row. For example, with 4
    ''' rows, j runs 0 to 2 and labels "1" to "3", leaving the padding row that dtm sizes
    ''' unnumbered. With a single row the loop does not run.
    ''' </summary>
    Private Sub dataGridView1_RowsAdded(ByVal sender As Object,
        ByVal e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded

        Dim column1 As DataGridViewColumn = _
            New DataGridViewTextBoxColumn()

        For j As Integer = 0 To _
            Me.DataGridView1.Rows.Count - 2

            Me.DataGridView1.Rows(j). _
                HeaderCell.Value = (j + 1).ToString

        Next

    End Sub

    ''' <summary>
    ''' Repeats the renumbering after rows are removed, so the numbers close up any gap.
    ''' </summary>
    Private Sub dataGridView1_RowsRemoved(ByVal sender As Object,
        ByVal e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved

        Dim column1 As DataGridViewColumn = _
            New DataGridViewTextBoxColumn()

        For j As Integer = 0 To _
            Me.DataGridView1.Rows.Count - 2

            Me.DataGridView1.Rows(j). _
                HeaderCell.Value = (j + 1).ToString

        Next

    End Sub

    Private Sub datagridview1_SelectionChanged(ByVal sender As Object,
         ByVal e As EventArgs) Handles DataGridView1.SelectionChanged


        Try

            ' If the selected row is the last (padding) row, the selection is cleared. When
            ' nothing is selected, Item(0) throws and the empty Catch ignores it.
            Dim selectall1 As Boolean = (DataGridView1.SelectedRows().Item(0).Index = DataGridView1.Rows.Count() - 1)

            If selectall1 = True Then

                DataGridView1.ClearSelection()

            End If

        Catch ex As Exception


        End Try


    End Sub

    ''' <summary>
    ''' Stretches the last grid row to fill the space left below the header and the other rows.
    ''' Example: Height 300, header 30, row 25, RowCount 5 gives ict 4; since 30 + 4*25 = 130 is not
    ''' above 300, the last row becomes 300-30-100-2 = 168 high.
    ''' </summary>
    Private Sub dtm()
        Dim headHeight As Integer = DataGridView1.ColumnHeadersHeight
        Dim rowHeight As Integer = DataGridView1.RowTemplate.Height

        Try
            ' No filler is added after a failed load (no table, or one without columns), when the first
            ' column takes no text, or while the member names read here are hidden strings.
            CallByName(CallByName(DataGridView1.DataSource, Localization.StringTable.acbo(50558), CallType.Get), Localization.StringTable.acbo(50570), CallType.Method, "")
            ' ict indexes the last row, which is the row the call above adds.
            Dim ict As Integer = DataGridView1.RowCount - 1

            ' With only the padding row present, that row takes the whole area under the header.
            If ict = 0 Then
                DataGridView1.Rows(ict).Height = DataGridView1.Height - headHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                DataGridView1.Rows(ict).ReadOnly = True
            Else
                ' The row before the padding row goes back to normal height and is editable again.
                DataGridView1.Rows(ict - 1).ReadOnly = False
                DataGridView1.Rows(ict - 1).Height = rowHeight

                ' Example: with RowCount 12, 30 + 11*25 = 305 is above 300, so the padding row
                ' shrinks to 10 instead of going negative.
                If headHeight + (DataGridView1.RowCount - 1) * rowHeight > DataGridView1.Height Then
                    DataGridView1.Rows(ict).Height = 10
                    DataGridView1.Rows(ict).ReadOnly = True
                Else
                    DataGridView1.Rows(ict).Height = DataGridView1.Height - headHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                    DataGridView1.Rows(ict).ReadOnly = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes before the text is placed inside the query text, so
    ''' O'B\x becomes O''B\\x.
    ''' </summary>
    Private Function SqlText(value As String) As String
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Clears only the six condition boxes; the grid and pickers are left unchanged.
    ''' </summary>
    Private Sub ClearInputs()
        MyTextBox1.Text = ""
        MyTextBox2.Text = ""
        MyTextBox3.Text = ""
        MyTextBox4.Text = ""
        MyTextBox5.Text = ""
        MyTextBox6.Text = ""
    End Sub


#Region "以上为datagridview"

    Private Sub Label7_MouseEnter(sender As Object, e As EventArgs) Handles Label7.MouseEnter
        '按钮鼠标移上事件 
        Label7.ForeColor = Color.White
        ' Lighter shade while the pointer is over the label; MouseLeave restores the base blue.
        Label7.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub Label7_MouseLeave(sender As Object, e As EventArgs) Handles Label7.MouseLeave
        '按钮鼠标移开事件 
        Label7.ForeColor = Color.White
        Label7.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    Private Sub Label8_MouseEnter(sender As Object, e As EventArgs) Handles Label8.MouseEnter
        '按钮鼠标移上事件 
        Label8.ForeColor = Color.White
        ' Same hover shades as Label7, so the two labels behave as a matching pair of buttons.
        Label8.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub Label8_MouseLeave(sender As Object, e As EventArgs) Handles Label8.MouseLeave
        '按钮鼠标移开事件 
        Label8.ForeColor = Color.White
        Label8.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    ''' <summary>
    ''' Only empties the inputs; no reload is started.
    ''' </summary>
    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        '按钮鼠标点击事件 
        ClearInputs()
    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        '按钮鼠标点击事件 
        Dim allEmpty As Boolean = MyTextBox1.Text.Trim = "" And MyTextBox2.Text.Trim = "" And MyTextBox3.Text.Trim = "" And MyTextBox4.Text.Trim = "" And MyTextBox5.Text.Trim = "" And MyTextBox6.Text.Trim = ""

        ' Stops before any query when every box is blank, even if RadioButton1 is checked.
        If allEmpty Then
            Dim msg As New App.TitleBar.BorderlessForm(Localization.StringTable.acbo(57196), Localization.StringTable.acbo(6344))
            msg.ShowDialog()
            Return
        End If

        ' Reset so that text from the previous click is never carried over.
        pdn_s1 = ""

        If RadioButton1.Checked Then
            ' The date-range clause is added only when RadioButton1 is checked, with both picker
            ' values formatted the same way.
            pdn_s1 = Localization.StringTable.acbo(57218) & Format(pdn_dtpicker1.Value, Localization.StringTable.acbo(6240)) & Localization.StringTable.acbo(15610) & Format(pdn_dtpicker2.Value, Localization.StringTable.acbo(6240)) & Localization.StringTable.acbo(17950)
        End If

        If MyTextBox1.Text.Trim <> "" Then
            ' Each box adds one of two fragments: the first when pdn_s1 already holds text, the
            ' second when this is the first condition. Boxes 4 and 5 close with a different table
            ' string from the others.
            pdn_s1 = pdn_s1 + IIf(pdn_s1.Trim <> "", Localization.StringTable.acbo(57252) & SqlText(MyTextBox1.Text.Trim) & Localization.StringTable.acbo(57288), Localization.StringTable.acbo(57298) & SqlText(MyTextBox1.Text.Trim) & Localization.StringTable.acbo(57288))
        End If

        If MyTextBox2.Text.Trim <> "" Then
            pdn_s1 = pdn_s1 + IIf(pdn_s1.Trim <> "", Localization.StringTable.acbo(57326) & SqlText(MyTextBox2.Text.Trim) & Localization.StringTable.acbo(57288), Localization.StringTable.acbo(57362) & SqlText(MyTextBox2.Text.Trim) & Localization.StringTable.acbo(57288))
        End If

        If MyTextBox3.Text.Trim <> "" Then
            pdn_s1 = pdn_s1 + IIf(pdn_s1.Trim <> "", Localization.StringTable.acbo(57390) & SqlText(MyTextBox3.Text.Trim) & Localization.StringTable.acbo(57288), Localization.StringTable.acbo(57428) & SqlText(MyTextBox3.Text.Trim) & Localization.StringTable.acbo(57288))
        End If

        If MyTextBox4.Text.Trim <> "" Then
            pdn_s1 = pdn_s1 + IIf(pdn_s1.Trim <> "", Localization.StringTable.acbo(57458) & SqlText(MyTextBox4.Text.Trim) & Localization.StringTable.acbo(57570), Localization.StringTable.acbo(57582) & SqlText(MyTextBox4.Text.Trim) & Localization.StringTable.acbo(57570))
        End If

        If MyTextBox5.Text.Trim <> "" Then
            pdn_s1 = pdn_s1 + IIf(pdn_s1.Trim <> "", Localization.StringTable.acbo(57686) & SqlText(MyTextBox5.Text.Trim) & Localization.StringTable.acbo(57570), Localization.StringTable.acbo(57794) & SqlText(MyTextBox5.Text.Trim) & Localization.StringTable.acbo(57570))
        End If

        If MyTextBox6.Text.Trim <> "" Then
            pdn_s1 = pdn_s1 + IIf(pdn_s1.Trim <> "", Localization.StringTable.acbo(57894) & SqlText(MyTextBox6.Text.Trim) & Localization.StringTable.acbo(57288), Localization.StringTable.acbo(57932) & SqlText(MyTextBox6.Text.Trim) & Localization.StringTable.acbo(57288))
        End If

        If pdn_s1.Trim <> "" Then
            ' The prefix is added once, only after at least one condition was built.
            pdn_s1 = Localization.StringTable.acbo(57962) & pdn_s1
        End If

        ' Started like the other workers; btaso3 binds the result and hides the progress display.
        Me.BackgroundWorker3.WorkerReportsProgress = True
        Me.BackgroundWorker3.WorkerSupportsCancellation = True

        If Me.BackgroundWorker3.IsBusy = False Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("请稍等...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            Me.BackgroundWorker3.RunWorkerAsync()
        End If
    End Sub

#End Region
End Class
End Namespace
