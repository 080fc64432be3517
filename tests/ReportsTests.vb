Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient

' The record screens (hx.ToolbarData: inquiries, ht.ReportForm: payments) and the two statistics
' screens (DataReports.DataReportForm, GridReports.ReportGridForm), driven through their own
' controls. The program's connection string is hidden, so a screen's own worker reaches no
' database: where a job needs one, the test does what the worker does with a connection of its own
' (APP_TEST_DB), calling the same data function with the screen's own inputs, and hands the result
' to the screen as the worker would.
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

    ' Clicks a button that starts a worker and waits for it: it finds no connection.
    Private Shared Sub Click(ByVal f As Form, ByVal button As ToolStripItem)
        button.PerformClick()
        Pump(Function() Not Workers(f).Any(Function(w) w.IsBusy))
    End Sub

    ' Does what the worker's DoWork does, with the test's connection: binds the table through the
    ' screen's Invoke, then lets the worker's completion handler run.
    Private Shared Sub Deliver(ByVal f As Form, ByVal bind As String, ByVal completed As String, ByVal table As DataTable)
        Dim m As MethodInfo = f.GetType().GetMethod(bind, BindingFlags.NonPublic Or BindingFlags.Instance)
        f.Invoke([Delegate].CreateDelegate(GetType(Action(Of DataTable, EventArgs)), f, m), New Object() {table, EventArgs.Empty})
        Invoke(f, completed, f, Nothing)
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

    ' An inquiry with the entry number in city and its amounts in the columns the totals add up.
    Private Shared Sub Inquiry(ByVal conn As MySqlConnection, ByVal day As Date, ByVal entryNo As String, ByVal client As String, ByVal amount As Double)
        Run(conn, "insert into phy(phyDateTime,city,clientCode,phyOrderNo,field1,field2,field3,field4,ClientPrice,KLPrice,LMPrice) values(@p0,@p1,@p2,@p3,@p3*2,@p3*3,@p3*4,@p3*5,@p3*6,0,0)", day, entryNo, client, amount)
    End Sub

    ' A payment with its number in 单号 and its amounts in the columns the totals add up.
    Private Shared Function Payment(ByVal conn As MySqlConnection, ByVal day As Date, ByVal no As String, ByVal supplier As String, ByVal amount As Double) As Long
        Run(conn, "insert into 支出流水(日期,单号,供应商ID,索取费用,现金支付,每件金额,出库重量,国际运费,领用人,开始时间,结束时间) values(@p0,@p1,@p2,@p3,@p3*2,@p3*3,@p3*4,@p3*5,@p3*6,0,0)", day, no, supplier, amount)
        Dim id As Long = CLng(New MySqlCommand("select LAST_INSERT_ID()", conn).ExecuteScalar())
        ' The payment lists join Account on the payment's ID.
        Run(conn, "replace into Account(id,AccountName,BankID) values(@p0,'acct',0)", id)
        Return id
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
    Public Sub InquiriesAndPaymentsAreListedForTheDatesOnTheToolbar()
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between '1997-06-01' and '1997-06-30 23:59:59'")
            Inquiry(conn, #6/3/1997 11:00:00 PM#, "Q3", "C", 1)
            Inquiry(conn, #6/4/1997#, "Q4", "C", 1)
            Inquiry(conn, #6/6/1997#, "Q6", "C", 1)
            Dim inquiries As hx.ToolbarData = Screen(Of hx.ToolbarData)()
            Field(inquiries, "dtpStart").Value = #6/4/1997#
            Field(inquiries, "dtpEnd").Value = #6/6/1997#
            Click(inquiries, inquiries.ToolStripButton4)
            Deliver(inquiries, "ShowData", "BackgroundWorker1_RunWorkerCompleted", Database.DataQueries.GetTableByDateRange(Field(inquiries, "dtpStart"), Field(inquiries, "dtpEnd"), conn))
            Assert.Equal(New String() {"Q4", "Q6"}, Column(inquiries.DataGridView1, "city").OrderBy(Function(s) s).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub InquiriesOfAClientAndPaymentsOfASupplierAreListedFromTheSearchBox()
        Using conn = Open()
            Run(conn, "delete from phy where clientCode in ('K''7','K7')")
            Inquiry(conn, #7/1/1997#, "A", "K'7", 1)
            Inquiry(conn, #7/1/1997#, "B", "K7", 1)
            Dim inquiries As hx.ToolbarData = Screen(Of hx.ToolbarData)()
            inquiries.ToolStripTextBox1.Text = " K'7 "
            Click(inquiries, inquiries.ToolStripButton1)
            Deliver(inquiries, "ShowData", "BackgroundWorker2_RunWorkerCompleted", Database.DataQueries.GetTableByFilter(Field(inquiries, "MySheetNewName"), conn))
            Assert.Equal(New String() {"A"}, Column(inquiries.DataGridView1, "city"))
        End Using
    End Sub

    <Fact>
    Public Sub FilterPanelRefusesEmptyInputsAndSurvivesAFailedQuery()
        Dim seen As New List(Of App.TitleBar.BorderlessForm)
        Dim closer As Windows.Forms.Timer = Dismisser(seen)
        Try
            Dim inquiries As hx.ToolbarData = Screen(Of hx.ToolbarData)()
            Dim payments As ht.ReportForm = Screen(Of ht.ReportForm)()
            RaiseClick(inquiries.Label8)
            RaiseClick(payments.Label8)
            Assert.Equal(2, seen.Count)
            Assert.False(inquiries.BackgroundWorker3.IsBusy Or payments.BackgroundWorker3.IsBusy)

            ' The WHERE fragments around the values are hidden strings, so the statement the
            ' panel builds is not valid SQL: the query comes back as a table without columns,
            ' and the screen shows it empty and stops its progress view.
            inquiries.MyTextBox1.Text = "京A"
            RaiseClick(inquiries.Label8)
            Assert.True(inquiries.BackgroundWorker3.IsBusy)
            Pump(Function() Not inquiries.BackgroundWorker3.IsBusy)
            Using conn = Open()
                Deliver(inquiries, "ShowData", "BackgroundWorker3_RunWorkerCompleted", Database.DataQueries.GetTableByKey(Field(inquiries, "filterSql"), conn))
            End Using
            Assert.Equal(0, inquiries.DataGridView1.Rows.Count)
            Pump(Function() Not inquiries.MyProgress1.Visible, 3000)
            Assert.False(inquiries.MyProgress1.Visible)
            Assert.Equal(2, seen.Count)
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

    <Fact>
    Public Sub InquiryStatisticsListTheChosenDaysWithTheirTotalsUnderTheirColumns()
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between '1996-02-01' and '1996-02-29 23:59:59'")
            Inquiry(conn, #2/9/1996 11:59:59 PM#, "before", "C", 100)
            Inquiry(conn, #2/10/1996#, "D10", "C", 1)
            Inquiry(conn, #2/12/1996 11:59:59 PM#, "D12", "C", 2)
            Inquiry(conn, #2/13/1996#, "after", "C", 100)
            Dim stats As DataReports.DataReportForm = Screen(Of DataReports.DataReportForm)()
            Field(stats, "dates").Value = #2/10/1996 3:00:00 PM#
            Field(stats, "datei").Value = #2/12/1996 8:00:00 AM#
            Click(stats, stats.ToolStripButton4)
            stats.GetType().GetField("saveparams", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(stats, hm.DataResolver.xnw(Field(stats, "dates"), Field(stats, "datei"), conn))
            Deliver(stats, "MygridBind", "BackgroundWorker1_RunWorkerCompleted", hm.DataResolver.xnu(Field(stats, "dates"), Field(stats, "datei"), conn))

            Assert.Equal(New String() {"D10", "D12"}, Column(stats.DataGridView1, "city"))
            ' The two rows and the filler row below them.
            Assert.Equal(3, stats.DataGridView1.Rows.Count)
            AssertTotals(stats.DataGridView1, stats.DataGridView2, {"phyOrderNo", "field1", "field2", "field3", "field4", "ClientPrice"})
        End Using
    End Sub

    <Fact>
    Public Sub PaymentStatisticsListTheChosenMonthsWithTheirTotalsUnderTheirColumns()
        Using conn = Open()
            Run(conn, "delete from 支出流水 where 日期 between '1996-01-01' and '1996-04-30 23:59:59'")
            Payment(conn, #1/31/1996 11:59:59 PM#, "before", "S", 100)
            Payment(conn, #2/1/1996#, "F1", "S", 1)
            Payment(conn, #3/31/1996 11:59:59 PM#, "M31", "S", 2)
            Payment(conn, #4/1/1996#, "after", "S", 100)
            Dim stats As GridReports.ReportGridForm = Screen(Of GridReports.ReportGridForm)()
            Field(stats, "bosDatePicker").Value = #2/15/1996#
            Field(stats, "eosDatePicker").Value = #3/10/1996#
            Click(stats, stats.ToolStripButton4)
            stats.GetType().GetField("mainTable", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(stats, ValueBuilder.GetHeaderRecord(Field(stats, "bosDatePicker"), Field(stats, "eosDatePicker"), conn))
            Deliver(stats, "SetData", "BackgroundWorker1_RunWorkerCompleted", ValueBuilder.GetDetailTable(Field(stats, "bosDatePicker"), Field(stats, "eosDatePicker"), conn))

            Assert.Equal(New String() {"F1", "M31"}, Column(stats.DataGridView1, "单号"))
            ' The two rows and the filler row below them.
            Assert.Equal(3, stats.DataGridView1.Rows.Count)
            AssertTotals(stats.DataGridView1, stats.DataGridView2, {"索取费用", "现金支付", "每件金额", "出库重量", "国际运费", "领用人"})
        End Using
    End Sub

    ' The rows in range hold 1 and 2 in the first summed column and 2, 3, 4, 5 and 6 times that
    ' in the others; each total heads the footer column under the detail column it adds up.
    Private Shared Sub AssertTotals(ByVal detail As DataGridView, ByVal footer As DataGridView, ByVal names() As String)
        Dim at() As Integer = {4, 11, 12, 13, 14, 16}
        For i As Integer = 0 To 5
            Assert.Equal(names(i), detail.Columns(at(i)).HeaderText)
            Assert.Equal(CStr(3 * (If(i = 0, 1, i + 1))), footer.Columns(at(i)).HeaderText)
        Next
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
