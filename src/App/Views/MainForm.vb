' A product picker: it loads rows from the product table into DataGridView1 on a background
' worker, filters them by name and type, and returns the chosen row through
' aj.AppContext.CurrentConfig before closing. Load, or a click on Label23, builds QuerySql and
' starts BackgroundWorker1. DoWork fetches the table and hands it to SetGridRows through Invoke.
' RunWorkerCompleted hides the progress overlay and calls AdjustGrid, which adds a blank filler
' row at the bottom. Enter or a double-click copies the first four cells of the current row into a
' new ConfigRecord, while searchFocused keeps Enter in the search box from picking a row.
Imports MySql.Data.MySqlClient

Namespace App.Views
''' <summary>
''' 显示仓库产品
''' </summary>
Partial Friend Class MainForm
    ''' <summary>
    ''' 窗体头按下，使移动
    ''' </summary>
    Public Declare Function ReleaseCapture Lib "user32.dll" Alias _
        "ReleaseCapture" () As Boolean
    Public Declare Function SendMessage Lib "user32.dll" Alias _
        "SendMessage" (ByVal hwnd As IntPtr, ByVal Msg As Integer, _
                       ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' 搜索框的初始文字
    ''' </summary>
    Dim SearchText As Object
    ''' <summary>
    ''' 当前查询语句
    ''' </summary>
    Dim QuerySql As Object
    ''' <summary>
    ''' 搜索框有焦点时，回车不选取产品
    ''' </summary>
    Dim searchFocused As Boolean

    ''' <summary>
    ''' The text is kept until Load, which shows it in the search box and uses it as the first name
    ''' filter.
    ''' </summary>
    Public Sub New(ByVal text As String)
        InitializeComponent()
        SearchText = text
    End Sub

    Private Sub MainForm_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyPanel1.MouseDown, Label6.MouseDown
        ' Dragging is only possible from the header panel and its label, and only while the form
        ' is not maximized.
        If e.Button = Windows.Forms.MouseButtons.Left And Me.WindowState <> FormWindowState.Maximized Then
            DragForm()
        End If
    End Sub

    Private Sub DragForm()
        ' The mouse capture held by the clicked control is released before the message is sent to
        ' the form's own handle.
        ReleaseCapture()
        SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

    ''' <summary>
    ''' 右上角退出
    ''' </summary>
    Private Sub PngButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PngButton1.Click
        Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' KeyPreview lets MainForm_KeyDown see Enter and Escape even while the grid or the search
        ' box has focus.
        Me.KeyPreview = True
        MyProgress1.SetTarget(Panel2)
        MyTextBox1.Text = CStr(SearchText)
        ' CurrentConfig starts as an empty record, so closing the form without picking a row
        ' leaves that empty record behind.
        aj.AppContext.CurrentConfig = New App.Records.ConfigRecord
        ' EscapeString keeps typed quotes inside the double-quoted LIKE literal. For example, the
        ' text "ab" gives P_name like "%ab%". This is the same query as the RadioButton1 branch in
        ' Label23_Click.
        QuerySql = String.Concat("select * from product where (P_weight>0) and (P_name like ""%", MySqlHelper.EscapeString(MyTextBox1.Text.Trim), "%"") order by P_id ")
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' If a load is already running, no second one starts and the progress overlay is left as
        ' it is.
        If Not BackgroundWorker1.IsBusy Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("正在加载数据...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Windows.Forms.Keys.Escape) Then
            Me.Close()
        End If
        Try
            ' Enter typed in the search box is ignored here, because searchFocused is True while
            ' MyTextBox1 has focus.
            If (e.KeyCode = Windows.Forms.Keys.Enter And Not searchFocused) Then
                e.Handled = True
                Dim ids As Long = -1
                ' With no current cell this throws, and the empty Catch turns the key press into a
                ' no-op.
                ids = DataGridView1.CurrentCell.RowIndex
                Dim reg As App.Records.ConfigRecord = New App.Records.ConfigRecord
                reg.FirstValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(0).Value)
                reg.SecondValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(1).Value)
                reg.ThirdValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(2).Value)
                reg.FourthValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(3).Value)
                ' A row whose first cell is empty, such as the filler row, does not close the
                ' form.
                If reg.FirstValue <> "" Then
                    aj.AppContext.CurrentConfig = reg
                    Me.Close()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the Enter path in MainForm_KeyDown. Both must read the same four columns in the same
    ''' order.
    ''' </summary>
    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Try
            Dim ids As Long = -1
            ids = DataGridView1.CurrentCell.RowIndex
            Dim reg As App.Records.ConfigRecord = New App.Records.ConfigRecord
            reg.FirstValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(0).Value)
            reg.SecondValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(1).Value)
            reg.ThirdValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(2).Value)
            reg.FourthValue = CStr(DataGridView1.Rows.Item(CInt(ids)).Cells(3).Value)
            If reg.FirstValue <> "" Then
                aj.AppContext.CurrentConfig = reg
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 在表格末尾补一行空白行，填满剩余高度
    ''' </summary>
    Private Sub AdjustGrid()
        Try
            Dim headerHeight As Integer = DataGridView1.ColumnHeadersHeight
            Dim rowHeight As Integer = DataGridView1.RowTemplate.Height
            ' The DataSource is used late-bound as a DataTable. If nothing is bound yet, this
            ' throws, the sizing below is skipped, and only the selection block at the end still
            ' runs.
            DataGridView1.DataSource.Rows.Add("")
            Dim last As Integer = DataGridView1.RowCount - 1
            Try
                Dim coll As Integer = DataGridView1.Columns.Count - 1
                Dim i As Integer
                For i = 0 To coll
                    ' Column sorting is turned off, which keeps the filler row last.
                    DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            Catch ex As Exception
            End Try
            Try
                ' last = 0 means the query returned no rows, so the filler takes the whole area
                ' below the header. For example, with Height 300 and header 30: 300 - 30 - 0 - 2 =
                ' 268.
                If last = 0 Then
                    DataGridView1.Rows(last).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                    DataGridView1.Rows(last).ReadOnly = True
                    Exit Sub
                Else
                    ' The last data row is reset to the template height and made editable again.
                    DataGridView1.Rows(last - 1).ReadOnly = False
                    DataGridView1.Rows(last - 1).Height = rowHeight
                    ' When the data rows overflow the grid, the filler shrinks to 10 px. For
                    ' example, with header 30, rowHeight 22, Height 300 and 20 data rows: 30 +
                    ' 20*22 = 470 > 300. With 5 data rows the filler gets 300 - 30 - 110 - 2 =
                    ' 158.
                    If headerHeight + (DataGridView1.RowCount - 1) * rowHeight > DataGridView1.Height Then
                        DataGridView1.Rows(last).Height = 10
                        DataGridView1.Rows(last).ReadOnly = True
                    Else
                        DataGridView1.Rows(last).Height = DataGridView1.Height - headerHeight - (DataGridView1.RowCount - 1) * rowHeight - 2
                        DataGridView1.Rows(last).ReadOnly = True
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Try
            DataGridView1.Focus()
            ' The first row is selected so Enter works at once. If the table was empty, row 0 is
            ' the filler, and SelectionChanged clears that selection again.
            If DataGridView1.RowCount > 0 Then
                DataGridView1.ClearSelection()
                DataGridView1.Rows(0).Cells(0).Selected = False
                DataGridView1.Rows(0).Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGridView1_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        With DataGridView1
            ' Count - 2 leaves the last row out of the numbering, so data rows are numbered 1 to n
            ' and the bottom row gets no number.
            Dim coll As Integer = .Rows.Count - 2
            Dim i As Integer
            For i = 0 To coll
                .Rows(i).HeaderCell.Value = (i + 1).ToString
            Next
        End With
    End Sub

    ''' <summary>
    ''' Renumbers after removals with the same rule as RowsAdded.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        With DataGridView1
            Dim coll As Integer = .Rows.Count - 2
            Dim i As Integer
            For i = 0 To coll
                .Rows(i).HeaderCell.Value = (i + 1).ToString
            Next
        End With
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        Try
            ' Selecting the bottom (filler) row is undone. SelectedRows(0) throws when nothing is
            ' selected, and the empty Catch ignores that.
            Dim sle As Boolean = DataGridView1.SelectedRows(0).Index = DataGridView1.Rows.Count - 1
            If (sle) Then
                DataGridView1.ClearSelection()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Label23 acts as the search button. RadioButton1 matches all types, RadioButton2 matches
    ''' P_tpye "1", and any other choice matches P_tpye "0". Every branch keeps P_weight &gt; 0 and
    ''' the escaped name filter.
    ''' </summary>
    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click
        If RadioButton1.Checked Then
            QuerySql = String.Concat("select * from product where (P_weight>0) and (P_name like ""%", MySqlHelper.EscapeString(MyTextBox1.Text.Trim), "%"") order by P_id ")
        ElseIf RadioButton2.Checked Then
            QuerySql = String.Concat("select * from product where (P_tpye=""1"") and (P_weight>0) and (P_name like ""%", MySqlHelper.EscapeString(MyTextBox1.Text.Trim), "%"") order by P_id ")
        Else
            QuerySql = String.Concat("select * from product where (P_tpye=""0"") and (P_weight>0) and (P_name like ""%", MySqlHelper.EscapeString(MyTextBox1.Text.Trim), "%"") order by P_id ")
        End If
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            MyProgress1.SetDuration(0)
            MyProgress1.SetStatusText("正在加载数据...")
            MyProgress1.PositionStatusLabel()
            MyProgress1.SetActive(True)
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Hover colour for the search label. MouseLeave restores the darker blue.
    ''' </summary>
    Private Sub Label23_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.MouseEnter
        Label23.ForeColor = Color.White
        Label23.BackColor = Color.FromArgb(81, 163, 255)
    End Sub

    Private Sub Label23_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.MouseLeave
        Label23.ForeColor = Color.White
        Label23.BackColor = Color.FromArgb(51, 133, 255)
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim client As New DataAccess2.ConnectionManager(JobCatalog.JobMode.sqlunid)
        client.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        If (client.TestConnection()) Then
            ' DoWork runs off the UI thread, so the table is bound through Invoke. SetGridRows
            ' takes the EventHandler shape and receives the table as sender. QuerySql is a whole
            ' statement, so it is run as it is. If the connection test fails, nothing is bound
            ' and the grid keeps its old rows.
            Me.Invoke(New System.EventHandler(AddressOf SetGridRows), New Object() {App.Data3.SqlDataGateway.FillTable(QuerySql, "product", client.GetMySqlConnection()), EventArgs.Empty})
        End If
        ' Runs whether or not the connection test passed.
        client.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' This runs on the UI thread after DoWork has finished, so AdjustGrid works on the table
        ' that SetGridRows just bound.
        MyProgress1.SetActive(False)
        AdjustGrid()
    End Sub

    ''' <summary>
    ''' 设置DataGridView1的数据源
    ''' </summary>
    ''' <param name="sender">查询得到的数据表</param>
    Private Sub SetGridRows(ByVal sender As DataTable, ByVal e As System.EventArgs)
        Try
            ' The old binding is cleared first, and any failure in doing so is ignored, before the
            ' new table is bound.
            DataGridView1.DataSource = Nothing
        Catch ex As Exception
        End Try
        DataGridView1.DataSource = sender
    End Sub

    Private Sub MyTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTextBox1.GotFocus
        ' Read by MainForm_KeyDown to keep Enter in the search box from choosing a product.
        searchFocused = True
    End Sub

    Private Sub MyTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTextBox1.LostFocus
        searchFocused = False
    End Sub
End Class
End Namespace
