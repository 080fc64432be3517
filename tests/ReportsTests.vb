Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient

' The record screens (hx.ToolbarData: inquiries, whose loads InquiryRecordTests runs;
' ht.ReportForm: payments, whose loads ShipmentAndRateTests runs) and the two statistics screens
' (DataReports.DataReportForm, GridReports.ReportGridForm), driven through their own controls. The
' statistics tests log in (see LogIn), so those screens load from the test database on their own;
' the others hand the screens tables of their own.
Public Class ReportsTests
    Implements IDisposable

    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _forms As New List(Of Form)

    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            For Each f As Form In _forms
                f.Dispose()
            Next
        Finally
            SynchronizationContext.SetSynchronizationContext(_previousContext)
            aj.AppContext.UserConnectionArgs = _login
        End Try
    End Sub

    ' Opens the screen as the main window does, and lets the load worker that Load starts finish.
    Private Function Screen(Of T As {Form, New})() As T
        Dim f As New T()
        _forms.Add(f)
        f.Show()
        Pump(Function() Not Workers(f).Any(Function(w) w.IsBusy))
        Return f
    End Function

    Private Shared Function Workers(ByVal f As Form) As IEnumerable(Of ComponentModel.BackgroundWorker)
        Return f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).
            Where(Function(fi) fi.FieldType Is GetType(ComponentModel.BackgroundWorker)).
            Select(Function(fi) DirectCast(fi.GetValue(f), ComponentModel.BackgroundWorker))
    End Function

    Private Shared Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso watch.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Shared Sub Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ' Clicks a button that starts a worker and waits for it (with no login it reaches no database).
    Private Shared Sub Click(ByVal f As Form, ByVal button As ToolStripItem)
        button.PerformClick()
        Pump(Function() Not Workers(f).Any(Function(w) w.IsBusy))
    End Sub

    ' Does what the worker's DoWork does, with the test's connection: binds the table through the
    ' screen's Invoke, then lets the worker's completion handler run as after a DoWork that loaded.
    Private Shared Sub Deliver(ByVal f As Form, ByVal bind As String, ByVal completed As String, ByVal table As DataTable)
        Dim m As MethodInfo = f.GetType().GetMethod(bind, BindingFlags.NonPublic Or BindingFlags.Instance)
        f.Invoke([Delegate].CreateDelegate(GetType(Action(Of DataTable, EventArgs)), f, m), New Object() {table, EventArgs.Empty})
        Invoke(f, completed, f, New System.ComponentModel.RunWorkerCompletedEventArgs(True, Nothing, False))
    End Sub

    ' Dismisses every message window of the given type as soon as it is open.
    Private Shared Function Dismisser(Of T As Form)(ByVal seen As List(Of T)) As Windows.Forms.Timer
        Dim closer As New Windows.Forms.Timer()
        closer.Interval = 50
        AddHandler closer.Tick, Sub()
                                    For Each open As T In Application.OpenForms.OfType(Of T)().ToList()
                                        seen.Add(open)
                                        open.Close()
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    ' The values shown in a column, without the empty filler row the screens add after a load.
    Private Shared Function Column(ByVal grid As DataGridView, ByVal name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(name).Value).
            Where(Function(v) Not IsDBNull(v) AndAlso CStr(v) <> "").Select(Function(v) CStr(v)).ToArray()
    End Function

    Private Shared Sub RaiseClick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub FilterPanelRefusesEmptyInputs()
        Dim seen As New List(Of App.TitleBar.BorderlessForm)
        Dim closer As Windows.Forms.Timer = Dismisser(seen)
        Try
            Dim inquiries As hx.ToolbarData = Screen(Of hx.ToolbarData)()
            Dim payments As ht.ReportForm = Screen(Of ht.ReportForm)()
            RaiseClick(inquiries.Label8)
            RaiseClick(payments.Label8)
            Assert.Equal(2, seen.Count)
            Assert.False(inquiries.BackgroundWorker3.IsBusy Or payments.BackgroundWorker3.IsBusy)
        Finally
            closer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ClearingTheFilterEmptiesItsSixBoxes()
        For Each f As Form In New Form() {Screen(Of hx.ToolbarData)(), Screen(Of ht.ReportForm)()}
            Dim boxes = Enumerable.Range(1, 6).Select(Function(i) DirectCast(Field(f, "_MyTextBox" & i), TextBox)).ToList()
            boxes.ForEach(Sub(b) b.Text = "x")
            RaiseClick(DirectCast(Field(f, "_Label7"), Control))
            Assert.All(boxes, Sub(b) Assert.Equal("", b.Text))
        Next
    End Sub

    ' ----- The statistics screens, each loading through its own worker and connection -----

    ' The login before the tests log in (LogIn); Dispose gives it back.
    Private ReadOnly _login As fs.CommandArgs = aj.AppContext.UserConnectionArgs

    ' Seven rows at the given times holding 100, 1, 2, 4, 8, 16 and 100 in the first summed column
    ' (@p1) and 2 to 6 times that in the other five; each has a distinct number (@p2).
    Private Shared Sub Seed(ByVal insert As String, ByVal times() As Date)
        Dim amounts() As Double = {100, 1, 2, 4, 8, 16, 100}
        Using conn = Open()
            For i As Integer = 0 To 6
                Run(conn, insert, times(i), amounts(i), "9" & Format(times(i), "yyMMddHHmmss"))
            Next
        End Using
    End Sub

    ' The grid lists the rows of the picked times, oldest first, with the filler row below them,
    ' and each total heads the footer column under the detail column it adds up.
    Private Shared Sub AssertListed(ByVal f As Form, ByVal times() As Date, ByVal picked() As Integer, ByVal names() As String)
        Dim detail As DataGridView = DirectCast(Field(f, "_DataGridView1"), DataGridView)
        Dim footer As DataGridView = DirectCast(Field(f, "_DataGridView2"), DataGridView)
        Assert.Equal(picked.Select(Function(i) Format(times(i), "yyyy-MM-dd HH:mm:ss")).ToArray(), Column(detail, detail.Columns(0).Name))
        Assert.Equal(picked.Length + 1, detail.Rows.Count)
        Dim sum As Integer = picked.Sum(Function(i) CInt(2 ^ (i - 1)))
        Dim at() As Integer = {4, 11, 12, 13, 14, 16}
        For i As Integer = 0 To 5
            Assert.Equal(names(i), detail.Columns(at(i)).HeaderText)
            Assert.Equal(CStr(sum * (i + 1)), footer.Columns(at(i)).HeaderText)
        Next
    End Sub

    <Fact>
    Public Sub InquiryStatisticsListTodayOnOpeningAndTheChosenDaysOnRefreshWithTheirTotals()
        Dim d As Date = Date.Today
        Dim times() As Date = {d.AddDays(-2).AddSeconds(-1), d.AddDays(-2), d.AddDays(-2).AddHours(13), d.AddSeconds(-1), d, d.AddDays(1).AddSeconds(-1), d.AddDays(1)}
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between @p0 and @p1", times(0), times(6))
        End Using
        Seed("insert into phy(phyDateTime,city,phyOrderNo,field1,field2,field3,field4,ClientPrice) values(@p0,@p2,@p1,@p1*2,@p1*3,@p1*4,@p1*5,@p1*6)", times)
        LogIn()
        Dim stats As DataReports.DataReportForm = Screen(Of DataReports.DataReportForm)()
        Dim names() As String = {"phyOrderNo", "field1", "field2", "field3", "field4", "ClientPrice"}
        AssertListed(stats, times, {4, 5}, names)
        Field(stats, "dates").Value = d.AddDays(-2).AddHours(15)
        Field(stats, "datei").Value = d.AddDays(-1).AddHours(8)
        Click(stats, stats.ToolStripButton4)
        AssertListed(stats, times, {1, 2, 3}, names)
    End Sub

    <Fact>
    Public Sub PaymentStatisticsListThisMonthOnOpeningAndTheChosenMonthsOnRefreshWithTheirTotals()
        Dim m As Date = Date.Today.AddDays(1 - Date.Today.Day)
        Dim times() As Date = {m.AddMonths(-2).AddSeconds(-1), m.AddMonths(-2), m.AddMonths(-2).AddDays(9).AddHours(13), m.AddSeconds(-1), m, m.AddMonths(1).AddSeconds(-1), m.AddMonths(1)}
        Using conn = Open()
            Run(conn, "delete from 支出流水 where 日期 between @p0 and @p1", times(0), times(6))
        End Using
        Seed("insert into 支出流水(日期,单号,索取费用,现金支付,每件金额,出库重量,国际运费,领用人) values(@p0,@p2,@p1,@p1*2,@p1*3,@p1*4,@p1*5,@p1*6)", times)
        LogIn()
        Dim stats As GridReports.ReportGridForm = Screen(Of GridReports.ReportGridForm)()
        Dim names() As String = {"索取费用", "现金支付", "每件金额", "出库重量", "国际运费", "领用人"}
        AssertListed(stats, times, {4, 5}, names)
        Field(stats, "bosDatePicker").Value = m.AddMonths(-2).AddDays(14)
        Field(stats, "eosDatePicker").Value = m.AddMonths(-1).AddDays(2)
        Click(stats, stats.ToolStripButton4)
        AssertListed(stats, times, {1, 2, 3}, names)
    End Sub

    <Fact>
    Public Sub RefreshLoadsAgainAndIgnoresAClickWhileLoading()
        For Each f As Form In New Form() {Screen(Of DataReports.DataReportForm)(), Screen(Of GridReports.ReportGridForm)()}
            Dim refresh As ToolStripItem = DirectCast(Field(f, "_ToolStripButton4"), ToolStripItem)
            Dim progress As ProgressDemo.ProgressView = DirectCast(Field(f, "_MyProgress1"), ProgressDemo.ProgressView)
            refresh.PerformClick()
            Assert.True(Workers(f).Single().IsBusy)
            Assert.True(progress.Visible)
            refresh.PerformClick()
            Pump(Function() Not Workers(f).Single().IsBusy AndAlso Not progress.Visible)
            Assert.False(progress.Visible)
        Next
    End Sub

    <Fact>
    Public Sub ALoadThatFailsShowsItsError()
        Dim messages As New List(Of Form)
        Using MessageBoxes.Closer(messages)
            ' A password with a semicolon spoils the connection string of each screen's worker.
            LogIn()
            Dim spoilt As fs.CommandArgs = aj.AppContext.UserConnectionArgs
            spoilt.Password = "a;b"
            aj.AppContext.UserConnectionArgs = spoilt
            Screen(Of ht.ReportForm)()
            Screen(Of DataReports.DataReportForm)()
            Screen(Of GridReports.ReportGridForm)()
            Pump(Function() messages.Count >= 3)
            Assert.Equal(3, messages.Count)
            ' A database that lacks the tables: the statistics' queries fail.
            spoilt.Server = Text.RegularExpressions.Regex.Replace(spoilt.Server, "database=[^;]*", "database=information_schema")
            spoilt.Password = ""
            aj.AppContext.UserConnectionArgs = spoilt
            Screen(Of DataReports.DataReportForm)()
            Screen(Of GridReports.ReportGridForm)()
            Pump(Function() messages.Count >= 5)
            Assert.Equal(5, messages.Count)
        End Using
    End Sub

    ' A table of string columns, as the screens bind one, with the given number of rows.
    Private Shared Function Rows(ByVal columns As Integer, ByVal count As Integer) As DataTable
        Dim t As New DataTable()
        For c As Integer = 0 To columns - 1
            t.Columns.Add("c" & c)
        Next
        For r As Integer = 1 To count
            t.Rows.Add("r" & r)
        Next
        Return t
    End Function

    <Fact>
    Public Sub FillerRowPadsTheGridBelowTheRowsAndIsNeverSelected()
        Dim jobs = {Tuple.Create(DirectCast(Screen(Of hx.ToolbarData)(), Form), "ShowData"),
                    Tuple.Create(DirectCast(Screen(Of DataReports.DataReportForm)(), Form), "MygridBind"),
                    Tuple.Create(DirectCast(Screen(Of GridReports.ReportGridForm)(), Form), "SetData")}
        For Each job In jobs
            Dim grid As DataGridView = DirectCast(Field(job.Item1, "_DataGridView1"), DataGridView)
            For Each n As Integer In {0, 2, 40}
                Deliver(job.Item1, job.Item2, "BackgroundWorker1_RunWorkerCompleted", Rows(3, n))
                Assert.Equal(n + 1, grid.Rows.Count)
                Dim filler As DataGridViewRow = grid.Rows(n)
                Assert.True(filler.ReadOnly)
                ' It takes the height the rows leave free, or 10 px once they fill the grid.
                Dim free As Integer = grid.Height - grid.ColumnHeadersHeight - n * grid.RowTemplate.Height
                Assert.Equal(If(free < 0, 10, free - 2), filler.Height)
            Next
            ' A reload whose connection test failed bound nothing, so no second filler is added.
            Invoke(job.Item1, "BackgroundWorker1_RunWorkerCompleted", job.Item1, New System.ComponentModel.RunWorkerCompletedEventArgs(Nothing, Nothing, False))
            Assert.Equal(41, grid.Rows.Count)
            grid.Rows(40).Selected = True
            Assert.Equal(0, grid.SelectedRows.Count)
        Next
    End Sub

    <Fact>
    Public Sub FooterColumnsTakeTheDetailWidthsAndTheLastTheRest()
        For Each f As Form In New Form() {Screen(Of DataReports.DataReportForm)(), Screen(Of GridReports.ReportGridForm)()}
            Dim detail As DataGridView = DirectCast(Field(f, "_DataGridView1"), DataGridView)
            Dim footer As DataGridView = DirectCast(Field(f, "_DataGridView2"), DataGridView)
            Deliver(f, If(TypeOf f Is DataReports.DataReportForm, "MygridBind", "SetData"), "BackgroundWorker1_RunWorkerCompleted", Rows(20, 1))
            For Each c As DataGridViewColumn In detail.Columns
                c.Width = 40
            Next
            detail.Columns(3).Width = 50
            Assert.Equal(50, footer.Columns(3).Width)
            Assert.Equal(40, footer.Columns(18).Width)
            Assert.Equal(footer.Width - (18 * 40 + 50) - footer.RowHeadersWidth, footer.Columns(19).Width)
        Next
    End Sub

    <Fact>
    Public Sub ExportRefusesAGridWithNothingLoadedAndOffersTheSaveDialogForRows()
        Dim messages As New List(Of App.TitleBar.BorderlessForm)
        Dim dialogs As New List(Of Form)
        Dim closer As Windows.Forms.Timer = Dismisser(messages)
        Dim other As New Windows.Forms.Timer()
        other.Interval = 50
        AddHandler other.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not _forms.Contains(open) AndAlso Not TypeOf open Is App.TitleBar.BorderlessForm Then
                                           dialogs.Add(open)
                                           open.Close()
                                       End If
                                   Next
                               End Sub
        other.Start()
        Try
            Dim inquiries As hx.ToolbarData = Screen(Of hx.ToolbarData)()
            inquiries.ToolStripButton2.PerformClick()
            Assert.Single(messages)
            Assert.Empty(dialogs)
            Deliver(inquiries, "ShowData", "BackgroundWorker1_RunWorkerCompleted", Rows(3, 2))
            ' The save dialog opens; cancelling it writes nothing and shows no confirmation.
            inquiries.ToolStripButton2.PerformClick()
            Assert.Single(dialogs)
            Assert.Single(messages)
        Finally
            closer.Dispose()
            other.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub ClosingAScreenClearsItsFlagOnTheMainWindow()
        ' The screens reach the main window's default instance, which My.Forms holds under a name
        ' that depends on how many MainForm classes are in the build.
        Dim forms As Object = My.MyProject.Forms
        Dim slot As PropertyInfo = forms.GetType().GetProperties().Single(Function(p) p.PropertyType Is GetType(App.Forms3.MainForm))
        Dim main As App.Forms3.MainForm = DirectCast(slot.GetValue(forms), App.Forms3.MainForm)
        Try
            main.ToolbarViewReady = True
            main.MenuViewReady = True
            main.ChartViewReady = True
            main.GridViewReady = True
            Screen(Of hx.ToolbarData)().Close()
            Screen(Of ht.ReportForm)().Close()
            Screen(Of DataReports.DataReportForm)().Close()
            Assert.False(main.ToolbarViewReady Or main.MenuViewReady Or main.ChartViewReady)
            Assert.True(main.GridViewReady)
            Screen(Of GridReports.ReportGridForm)().Close()
            Assert.False(main.GridViewReady)
        Finally
            slot.SetValue(forms, Nothing)
        End Try
    End Sub
End Class
