Imports MySql.Data.MySqlClient
Namespace DataViewer
Friend Class MainForm
    Inherits ab.BaseForm
    ''' <summary>
    ''' Text passed to the constructor; Load copies it into MyTextBox1, so the first search runs
    ''' with it before the user types anything.
    ''' </summary>
    Private initialText As String
    ''' <summary>
    ''' Built on the UI thread by Load and Label23_Click just before the worker starts, then read by
    ''' BackgroundWorker1_DoWork on the worker thread; it is reassigned only while the worker is not
    ''' busy.
    ''' </summary>
    Private queryKey As String
    ''' <summary>
    ''' True while MyTextBox1 has focus, so Enter typed in the search box does not pick a grid row.
    ''' </summary>
    Dim isPinTai As Boolean
    Public Declare Function ReleaseCapture Lib "user32.dll" () As Boolean
    Public Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Sub New(ByVal text As String)
        InitializeComponent()
        initialText = text
    End Sub

    Private Sub MyPanel1_MouseDown(sender As Object, e As MouseEventArgs) Handles MyPanel1.MouseDown, Label6.MouseDown
        ' The comparisons bind tighter than And, so this is true only for a left press while the
        ' form is not maximized.
        Dim bl = e.Button = Windows.Forms.MouseButtons.Left And Me.WindowState <> FormWindowState.Maximized
        If bl = False Then
            Exit Sub
        Else
            moveForm()
        End If
    End Sub
    Private Sub moveForm()
        ' Capture is released before the message is sent so the press is handed to the form window
        ' itself; SendMessage with these fixed values lets Windows drag the borderless form.
        ReleaseCapture()
        SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

    Private Sub PngButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PngButton1.Click
        Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Me.MyProgress1.SetTarget(Me.Panel2)
        Me.MyTextBox1.Text = initialText
        ' The session is reset to an empty SessionState on every load, so closing without choosing
        ' a row leaves an empty one rather than an earlier choice.
        aj.AppContext.CurrentSession = New App.Models2.SessionState
        ' The trimmed text is escaped with MySqlHelper.EscapeString and placed between two
        ' string-table fragments; Label23_Click builds the key the same way.
        queryKey = Localization.StringTable.acbo(51972) & MySqlHelper.EscapeString(Me.MyTextBox1.Text.Trim()) & Localization.StringTable.acbo(51694)
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' A search is started only when the worker is idle; a request made while one is running is
        ' ignored rather than queued.
        Dim bl As Boolean = Not BackgroundWorker1.IsBusy
        If bl = True Then
            Me.MyProgress1.SetDuration(0)
            Me.MyProgress1.SetStatusText(Localization.StringTable.acbo(53296))
            Me.MyProgress1.PositionStatusLabel()
            Me.MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' After Close the handler still runs on, but the Enter test below is then false because
        ' the key is Escape.
        Dim bl As Boolean = e.KeyCode = Windows.Forms.Keys.Escape
        If bl = True Then
            Me.Close()
        End If
        Try
            ' Enter picks a row only when the search box is not focused; otherwise it is left to
            ' the text box.
            Dim isEnter As Boolean = e.KeyCode = Windows.Forms.Keys.Enter And isPinTai <> True
            If isEnter = True Then
                e.Handled = True
                Dim rowIndex As Long = -1
                Dim ischanxin As Boolean
                ' With no current cell, or a cell CStr cannot convert, the exception is swallowed
                ' by the empty Catch and the form stays open.
                rowIndex = DataGridView1.CurrentCell.RowIndex
                Dim item As New App.Models2.SessionState
                item.Header = CStr(DataGridView1.Rows(rowIndex).Cells(0).Value)
                item.Footer = CStr(DataGridView1.Rows(rowIndex).Cells(1).Value)
                item.Suffix = CStr(DataGridView1.Rows(rowIndex).Cells(2).Value)
                ' A row is accepted only when its third column is non-empty; otherwise nothing is
                ' stored and the form stays open.
                ischanxin = (item.Suffix <> "")
                If ischanxin = True Then
                    aj.AppContext.CurrentSession = item
                    Me.Close()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same row-picking rule as Enter in Form1_KeyDown, without the focus check.
    ''' </summary>
    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Try
            Dim rowIndex As Long = -1
            Dim ischanxin As Boolean

            rowIndex = DataGridView1.CurrentCell.RowIndex
            Dim item As New App.Models2.SessionState
            item.Header = CStr(DataGridView1.Rows(rowIndex).Cells(0).Value)
            item.Footer = CStr(DataGridView1.Rows(rowIndex).Cells(1).Value)
            item.Suffix = CStr(DataGridView1.Rows(rowIndex).Cells(2).Value)
            ischanxin = (item.Suffix <> "")
            If ischanxin = True Then
                aj.AppContext.CurrentSession = item
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Numbers every row but the last: with 5 rows, rows 0 to 3 get headers 1 to 4. With one
        ' row the loop is 0 To -1 and runs zero times.
        Dim count As Integer = DataGridView1.Rows.Count - 2
        For i As Integer = 0 To count Step 1
            DataGridView1.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next
    End Sub
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        Dim count As Integer = DataGridView1.Rows.Count - 2
        For i As Integer = 0 To count Step 1
            DataGridView1.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Try
            ' With nothing selected SelectedRows(0) throws, and the empty Catch ignores it.
            Dim isLast As Boolean = Me.DataGridView1.SelectedRows(0).Index() = Me.DataGridView1.Rows.Count - 1 '如果选择的行的下标=总行数-1,则为真
            ''处理已经选中最后一行的情况
            If isLast Then
                Me.DataGridView1.ClearSelection() ''清除已经选择的行
            End If
        Catch


        End Try
    End Sub

    Private Sub MyTextBox1_GotFocus_1(sender As Object, e As EventArgs) Handles MyTextBox1.GotFocus
        isPinTai = True
    End Sub

    Private Sub MyTextBox1_LostFocus(sender As Object, e As EventArgs) Handles MyTextBox1.LostFocus
        isPinTai = False
    End Sub

    Private Sub Label23_Click(sender As Object, e As EventArgs) Handles Label23.Click
        ' Reruns the search with the box's current text, using the same key format and progress
        ' steps as MainForm_Load.
        queryKey = Localization.StringTable.acbo(51972) & MySqlHelper.EscapeString(Me.MyTextBox1.Text.Trim()) & Localization.StringTable.acbo(51694)
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        Dim bl As Boolean = Not BackgroundWorker1.IsBusy
        If bl = True Then
            Me.MyProgress1.SetDuration(0)
            Me.MyProgress1.SetStatusText(Localization.StringTable.acbo(53296))
            Me.MyProgress1.PositionStatusLabel()
            Me.MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub Label23_MouseEnter(sender As Object, e As EventArgs) Handles Label23.MouseEnter
        Label23.ForeColor = Color.White
        Label23.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub Label23_MouseLeave(sender As Object, e As EventArgs) Handles Label23.MouseLeave
        Label23.ForeColor = Color.White
        Label23.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim d As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Query)
        ' The query runs on the worker thread; its DataTable is computed before Invoke and only
        ' the binding in ShowTable is marshalled to the UI thread.
        d.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        Dim connected As Boolean = d.TestConnection()
        If connected Then
            Me.Invoke(New EventHandler(AddressOf ShowTable), New Object() {App.Data2.DataAccess5.QueryTableWithKey(queryKey, d.GetMySqlConnection()), EventArgs.Empty})
            ' Result stays Nothing when the connection test fails, and CBool(Nothing) is False, so
            ' the completed handler then skips 货物输入.
            e.Result = True
        End If
        ' Runs whether or not the connection test succeeded.
        d.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.MyProgress1.SetActive(False)
        ' An exception thrown in DoWork arrives here as e.Error; its message is shown and the grid
        ' layout step is skipped.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Exit Sub
        End If
        If CBool(e.Result) Then 货物输入()
    End Sub

    ''' <summary>
    ''' The signature fits EventHandler, so Invoke passes the DataTable as the first argument.
    ''' </summary>
    Private Sub ShowTable(ByVal table As DataTable, ByVal e As EventArgs)
        Try
            ' Clearing the source first makes the grid rebind even if the same table object comes
            ' back.
            DataGridView1.DataSource = Nothing
        Catch ex As Exception
        End Try
        DataGridView1.DataSource = table
    End Sub

    ''' <summary>
    ''' Sizes the grid's last row to fill the space left under the other rows and makes it
    ''' read-only; MainForm_WScreen holds the column header height and MainForm_HScreen the template
    ''' row height.
    ''' </summary>
    Private Sub 货物输入()
        Dim icol As Integer
        Try
            Dim MainForm_WScreen As Integer = DataGridView1.ColumnHeadersHeight
            Dim MainForm_HScreen As Integer = DataGridView1.RowTemplate.Height
            ' Late-bound call: reads a property named by the string table from the data source and
            ' calls a method named by the string table on it, passing an empty string.
            CallByName(CallByName(DataGridView1.DataSource, Localization.StringTable.acbo(50558), CallType.Get), Localization.StringTable.acbo(50570), CallType.Method, "")
            Dim rowscout As Integer
            rowscout = DataGridView1.RowCount - 1
            Try
                For icol = 0 To DataGridView1.Columns.Count - 1
                    ' Sorting is turned off for each column so users cannot reorder rows by
                    ' clicking the headers.
                    DataGridView1.Columns(icol).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            Catch ex As Exception

            End Try
            Try
                If rowscout = 0 Then
                    ' Single row, grid 300 high, header 30: height = 300 - 30 - 0 - 2 = 268. Exit
                    ' Sub then skips the focus and selection step below.
                    DataGridView1.Rows(rowscout).Height = DataGridView1.Height - MainForm_WScreen - (DataGridView1.RowCount - 1) * MainForm_HScreen - 2
                    DataGridView1.Rows(rowscout).ReadOnly = True
                    Exit Sub
                Else
                    ' The row before the last gets back template height and editing.
                    DataGridView1.Rows(rowscout - 1).ReadOnly = False
                    DataGridView1.Rows(rowscout - 1).Height = MainForm_HScreen
                    ' Header 30, row 22, 6 rows, grid 300: 30 + 5*22 = 140 does not exceed 300, so
                    ' the last row gets 300 - 30 - 110 - 2 = 158; on overflow it shrinks to 10.
                    If MainForm_WScreen + (DataGridView1.RowCount - 1) * MainForm_HScreen > DataGridView1.Height Then
                        DataGridView1.Rows(rowscout).Height = 10
                        DataGridView1.Rows(rowscout).ReadOnly = True
                    Else
                        DataGridView1.Rows(rowscout).Height = DataGridView1.Height - MainForm_WScreen - (DataGridView1.RowCount - 1) * MainForm_HScreen - 2
                        DataGridView1.Rows(rowscout).ReadOnly = True
                    End If
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
        End Try
        Try
            DataGridView1.Focus()
            ' Focuses the grid and selects the first row so Enter or a double click can pick it
            ' right away.
            If DataGridView1.RowCount > 0 Then
                DataGridView1.ClearSelection()
                DataGridView1.Rows(0).Cells(0).Selected = False
                DataGridView1.Rows(0).Selected = True
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
