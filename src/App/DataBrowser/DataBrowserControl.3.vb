' Shows records in a grid that is filled by one of two background workers: BackgroundWorker1 for
' paged loading and BackgroundWorker2 for unpaged loading, with isPage choosing between them. Each
' load path turns off Timer1, starts the progress indicator and shows Panel5 before it starts a
' worker. If that worker is already busy, the run is skipped. EnableEditing is what turns Timer1
' back on. The paging buttons only move _columnIndex, keeping it within _rowCount where they
' clamp, and then rerun BackgroundWorker1. Grid mouse events and column-width changes are raised
' again as this control's own events.
Imports MySql.Data.MySqlClient

Namespace App.DataBrowser
Partial Friend Class DataBrowserControl
    Inherits UserControl

    ''' <summary>
    ''' The grid's event args pass through unchanged, so handlers can cast e to MouseEventArgs, or
    ''' to DataGridViewColumnEventArgs for ColumnChanged. The sender is the grid, not this control.
    ''' </summary>
    Friend Event Navigating As EventHandler
    Friend Event Navigated As EventHandler
    Friend Event PositionChanged As EventHandler
    Friend Event ColumnChanged As EventHandler

    Private Sub RaiseNavigating(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        RaiseEvent Navigating(sender, e)
    End Sub

    ''' <summary>
    ''' A double click on the grid also produces a single click before it, so subscribers to both
    ''' events get Navigating before Navigated.
    ''' </summary>
    Private Sub RaiseNavigated(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        RaiseEvent Navigated(sender, e)
    End Sub

    Private Sub RaisePositionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        RaiseEvent PositionChanged(sender, e)
    End Sub

    Private Sub RaiseColumnChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        RaiseEvent ColumnChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Same as LoadRecords, except the grid keeps its DataSource while the reload runs. In paged
    ''' mode the page state is reset before BackgroundWorker1 starts: _currentPage and _rowCount go
    ''' to 0 and _columnIndex goes to 1. Nothing is reset when the worker is busy.
    ''' </summary>
    Public Sub RefreshNavigation()
        If isPage Then
            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True
            If Not BackgroundWorker1.IsBusy Then
                Timer1.Enabled = False
                ProgressIndicator1.Start()
                Panel5.Visible = True
                _currentPage = 0
                _columnIndex = 1
                _rowCount = 0
                BackgroundWorker1.RunWorkerAsync()
            End If
        Else
            BackgroundWorker2.WorkerReportsProgress = True
            BackgroundWorker2.WorkerSupportsCancellation = True
            If Not BackgroundWorker2.IsBusy Then
                Timer1.Enabled = False
                ProgressIndicator1.Start()
                Panel5.Visible = True
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub

    Public Sub LoadRecords()
        Try
            ' Any exception from unbinding the grid is ignored so the load still starts.
            DataGridView1.DataSource = Nothing
        Catch ex As Exception
        End Try

        If isPage Then
            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True
            If Not BackgroundWorker1.IsBusy Then
                Timer1.Enabled = False
                ProgressIndicator1.Start()
                Panel5.Visible = True
                _currentPage = 0
                _columnIndex = 1
                _rowCount = 0
                BackgroundWorker1.RunWorkerAsync()
            End If
        Else
            BackgroundWorker2.WorkerReportsProgress = True
            BackgroundWorker2.WorkerSupportsCancellation = True
            If Not BackgroundWorker2.IsBusy Then
                Timer1.Enabled = False
                ProgressIndicator1.Start()
                Panel5.Visible = True
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only stores the connection; nothing is opened or queried here.
    ''' </summary>
    Public Sub SetConnection(ByVal la As MySqlConnection)

        _connection = la
    End Sub

    Public Sub Reload()

        ' Shows the busy indicator and panel only; this call starts no worker and reloads no data.
        ProgressIndicator1.Start()
        Panel5.Visible = True

    End Sub

    Public Sub EnableEditing()

        ' Every load and paging path switches Timer1 off before starting a worker, so this call
        ' turns it back on.
        Timer1.Enabled = True

    End Sub

    '下一页
    Private Sub OnNextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The index moves even when the worker is busy and the run is skipped, so the next run
        ' uses the moved value.
        _columnIndex += 1
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            Timer1.Enabled = False
            ProgressIndicator1.Start()
            Panel5.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    '上一页
    Private Sub OnPreviousClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Not bounded below, unlike the fast-rewind button.
        _columnIndex -= 1
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            Timer1.Enabled = False
            ProgressIndicator1.Start()
            Panel5.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub OnFirstClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        _columnIndex = 1
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            Timer1.Enabled = False
            ProgressIndicator1.Start()
            Panel5.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub OnLastClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' LoadRecords and RefreshNavigation reset _rowCount to 0, so the target here is whatever
        ' value was last stored there.
        _columnIndex = _rowCount
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            Timer1.Enabled = False
            ProgressIndicator1.Start()
            Panel5.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub OnFastRewindClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Steps back three but not below 1: 5 becomes 2 and 2 becomes 1. IIf evaluates both
        ' branches and returns Object, hence the CInt.
        _columnIndex = CInt(IIf(_columnIndex - 3 >= 1, _columnIndex - 3, 1))
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            Timer1.Enabled = False
            ProgressIndicator1.Start()
            Panel5.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub OnFastForwardClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Steps forward three, capped at _rowCount: with _rowCount at 10, 6 becomes 9 and 8
        ' becomes 10.
        _columnIndex = CInt(IIf(_columnIndex + 3 > _rowCount, _rowCount, _columnIndex + 3))
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            Timer1.Enabled = False
            ProgressIndicator1.Start()
            Panel5.Visible = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
End Class
End Namespace
