' Loads seven days of daily summaries ending at the application work date and plots them on a
' chart, plus two single-day summaries shown as link captions. selectData sets one day's bounds
' and starts the background worker. DoWork moves startDate and endDate forward one day per query
' on the worker thread and fills the reading arrays. RunWorkerCompleted then rewinds startDate to
' label the chart points and fill the captions. Because both handlers change the date fields,
' DoWork must finish before the completion handler reads them.
Namespace WeeklyChart
Partial Class DashboardForm
#Region "定义变量"
    Private recordCount As Long = 0
    ''' <summary>
    ''' Index 0 holds the oldest of the seven days and index 6 holds the work date itself.
    ''' </summary>
    Private dailyReadings(6) As DailyReading
    ''' <summary>
    ''' Only element 1's Count and element 2's Value are set, both from a query over the work date
    ''' alone.
    ''' </summary>
    Private weekTotals(6) As DailyReading
    ''' <summary>
    ''' Same layout as weekTotals, but filled from the day before the work date.
    ''' </summary>
    Private periodTotals(6) As DailyReading
    ''' <summary>
    ''' 查询的开始日期
    ''' </summary>
    ''' <remarks></remarks>
    Private startDate As Date
    ''' <summary>
    ''' 查询的结束日期
    ''' </summary>
    ''' <remarks></remarks>
    Private endDate As Date
    ''' <summary>
    ''' Count receives the snapshot's Counter and Value receives its Ratio.
    ''' </summary>
    Friend Structure DailyReading
        Public Count As Long
        Public Value As Double
    End Structure
#End Region

#Region "窗体加载"
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub
    Private Sub ConfirmForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled, so this form stays open.
        e.Cancel = True
    End Sub
    Private Sub ConfirmForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        selectData()
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
#End Region

#Region "控件动作"
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Stays disabled until RunWorkerCompleted re-enables it, so a second refresh cannot start
        ' while one is running.
        LinkLabel2.Enabled = False
        Call selectData()
    End Sub

    Private Sub selectData()
        Dim tmpdt As Date
        Dim bl As Boolean
        LoadingCircle1.Visible = True
        LoadingCircle1.InnerCircleRadius = 10
        LoadingCircle1.NumberSpoke = 10
        LoadingCircle1.OuterCircleRadius = 20
        LoadingCircle1.Active = True
        tmpdt = CDate(Format(aj.AppContext.WorkDate, ""))
        ' The bounds span one whole day, and both move back seven days so that the first
        ' AddDays(1) in DoWork lands six days before the work date.
        startDate = CDate(tmpdt & " 0:0:0")
        endDate = CDate(tmpdt & " 23:59:59")
        startDate = startDate.AddDays(-7)
        endDate = endDate.AddDays(-7)
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' RunWorkerAsync throws if the worker is already running, so a busy worker just skips this
        ' start.
        bl = Not BackgroundWorker1.IsBusy
        If bl Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

#End Region

#Region "定义线程"
    ''' <summary>
    ''' 获取数据线程
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim rt As App.Metrics.MetricsSnapshot
        Dim jc As Integer
        Dim csp As DataAccess2.ConnectionManager
        csp = New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.LocalModel)
        csp.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        csp.TestConnection()
        rt = New App.Metrics.MetricsSnapshot
        ''按天加载
        For jc = 0 To 6
            ' Advancing before each query means iteration 0 reads the work date minus 6 and
            ' iteration 6 reads the work date, leaving the bounds on the work date after the loop.
            startDate = startDate.AddDays(1)
            endDate = endDate.AddDays(1)
            rt = App.Data4.DataAccess5.ReadSummaryByDateRange(startDate, endDate, csp.GetMySqlConnection())
            dailyReadings(jc).Count = rt.Counter
            dailyReadings(jc).Value = rt.Ratio
        Next
        rt = App.Data4.DataAccess5.ReadSummaryByDateRange(startDate, endDate, csp.GetMySqlConnection())
        weekTotals(1).Count = rt.Counter
        weekTotals(2).Value = rt.Ratio
        ' Steps back one day to query the day before the work date, and startDate is still on that
        ' day when the completion handler runs.
        startDate = startDate.AddDays(-1)
        endDate = endDate.AddDays(-1)
        rt = App.Data4.DataAccess5.ReadSummaryByDateRange(startDate, endDate, csp.GetMySqlConnection())
        periodTotals(1).Count = rt.Counter
        periodTotals(2).Value = rt.Ratio
        csp.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim index As Integer
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        Else
            ' With startDate on the work date minus 1, going back 6 and then adding 1 before each
            ' point labels the points from the work date minus 6 up to the work date. For example,
            ' a work date on day 15 gives labels 9 through 15.
            startDate = startDate.AddDays(-6)
            Chart2.Series.Item("上车数量").Points.Clear()
            Chart2.Series.Item("累计上车").Points.Clear()
            ''输出数据到图像
            For index = 0 To 6
                startDate = startDate.AddDays(1)
                Chart2.Series.Item("上车数量").Points.Add(dailyReadings(index).Count)
                Chart2.Series.Item("累计上车").Points.Add(dailyReadings(index).Value)
                ' Only the count series gets day-of-month axis labels.
                Chart2.Series.Item("上车数量").Points.Item(Chart2.Series.Item("上车数量").Points.Count - 1).AxisLabel = startDate.Day.ToString() & ""
            Next
            ''标记标题
            CommandLink3.Description = "" & weekTotals(1).Count.ToString() & ""
            CommandLink4.Description = "" & weekTotals(2).Value.ToString() & ""
            CommandLink1.Description = "" & periodTotals(1).Count.ToString() & ""
            CommandLink2.Description = "" & periodTotals(2).Value.ToString() & ""
        End If
        ''监控控件是否可用
        LinkLabel2.Enabled = True
        LoadingCircle1.Active = False
        LoadingCircle1.Visible = False
    End Sub
#End Region
End Class
End Namespace
