Imports System.Threading

' The inquiry record (hx.ToolbarData), opened as the main window's menu opens it (a new screen,
' shown), behind the login (README, "Behind the login"): its own workers load phy through their
' own connections.
Public Class InquiryRecordTests
    Implements IDisposable

    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _login As fs.CommandArgs = aj.AppContext.UserConnectionArgs
    Private ReadOnly _forms As New List(Of Form)

    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        LogIn()
        aj.AppContext.CurrentTime = Now
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In _forms
            f.Dispose()
        Next
        aj.AppContext.UserConnectionArgs = _login
        SynchronizationContext.SetSynchronizationContext(_previousContext)
    End Sub

    Private Function Opened() As hx.ToolbarData
        Dim f As New hx.ToolbarData()
        _forms.Add(f)
        f.Show()
        Idle(f)
        Return f
    End Function

    ' Waits for the worker that the Load or a button started.
    Private Shared Sub Idle(ByVal f As hx.ToolbarData)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While (f.BackgroundWorker1.IsBusy OrElse f.BackgroundWorker2.IsBusy OrElse f.BackgroundWorker3.IsBusy) AndAlso watch.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ' The entry numbers listed, in order, without the empty filler row.
    Private Shared Function Numbers(ByVal f As hx.ToolbarData) As String()
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("city").Value)).Where(Function(s) s <> "").OrderBy(Function(s) s).ToArray()
    End Function

    ' Inquiries of the client as the add-inquiry screen's save writes them, each numbered by its
    ' day and its place in the list.
    Private Shared Function Seed(ByVal client As String, ByVal times() As Date) As String()
        Dim numbers(times.Length - 1) As String
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between @p0 and @p1", times.Min(), times.Max())
            For i As Integer = 0 To times.Length - 1
                Dim r As New hr.BoardRecord()
                r.Timestamp = times(i)
                r.Label = Format(times(i), "yyyyMMdd") & Format(i + 1, "0000")
                r.Owner = client
                Database.DataQueries.InsertRecord(r, conn)
                numbers(i) = r.Label
            Next
        End Using
        Return numbers
    End Function

    <Fact>
    Public Sub ListsTodayOnOpeningAndTheChosenDaysWholeOnRefresh()
        Dim d As Date = Date.Today
        Dim no() As String = Seed("C", {d.AddDays(-2).AddSeconds(-1), d.AddDays(-2), d.AddDays(-2).AddHours(13), d.AddSeconds(-1), d, d.AddHours(9.5), d.AddDays(1).AddSeconds(-1), d.AddDays(1)})
        Dim f As hx.ToolbarData = Opened()
        Assert.Equal(New String() {no(4), no(5), no(6)}, Numbers(f))
        ' The rows and the filler row below them.
        Assert.Equal(4, f.DataGridView1.Rows.Count)

        f.GetType().GetField("dtpStart", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).Value = d.AddDays(-2).AddHours(15)
        f.GetType().GetField("dtpEnd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).Value = d.AddDays(-1).AddHours(8)
        f.ToolStripButton4.PerformClick()
        Idle(f)
        Assert.Equal(New String() {no(1), no(2), no(3)}, Numbers(f))
    End Sub

    <Fact>
    Public Sub ListsTheInquiriesOfTheClientInTheSearchBox()
        Dim no() As String = Seed("K'7", {#7/1/1997 9:00:00 AM#, #7/1/1997 5:00:00 PM#})
        Seed("K7", {#7/2/1997 9:00:00 AM#})
        Dim f As hx.ToolbarData = Opened()
        f.ToolStripTextBox1.Text = " K'7 "
        f.ToolStripButton1.PerformClick()
        Idle(f)
        Assert.Equal(no, Numbers(f))
    End Sub

    <Fact>
    Public Sub FilterPanelQueryOfHiddenFragmentsListsNothingAndStopsItsProgress()
        ' The WHERE fragments around the values are hidden strings, so the statement the panel
        ' builds is not valid SQL: the query comes back as a table without columns.
        Dim f As hx.ToolbarData = Opened()
        f.MyTextBox1.Text = "京A"
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Label8, New Object() {EventArgs.Empty})
        Assert.True(f.BackgroundWorker3.IsBusy)
        Idle(f)
        Assert.Equal(0, f.DataGridView1.Rows.Count)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While f.MyProgress1.Visible AndAlso watch.ElapsedMilliseconds < 3000
            Application.DoEvents()
        End While
        Assert.False(f.MyProgress1.Visible)
    End Sub
End Class
