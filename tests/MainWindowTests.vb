Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports App.Forms3

' The main window as the login leaves it (created here directly) and its dashboard tab. Where a
' test gives the screens the test database's connection string, the window and its dashboard reach
' it as they would after a login; elsewhere its load worker finds no connection.
Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _forms As New List(Of Form)

    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        aj.AppContext.CurrentTime = #5/10/2024 2:49:40 PM#
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In _forms
            If TypeOf f Is MainForm Then
                ' Stops the clock, the poll and the load worker's retries of this window.
                DirectCast(f, MainForm).Timer1.Enabled = False
                DirectCast(f, MainForm).Timer2.Enabled = False
                DirectCast(f, MainForm).BackgroundWorker1 = Nothing
            End If
            f.Dispose()
        Next
        SynchronizationContext.SetSynchronizationContext(_previousContext)
    End Sub

    Private Function NewWindow() As MainForm
        Dim window As New MainForm()
        _forms.Add(window)
        Return window
    End Function

    Private Shared Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso watch.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function Field(ByVal target As Object, ByVal name As String) As FieldInfo
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    Private Shared Sub Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ' Closes the modal dialog of the given type as soon as it is open.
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

    <Fact>
    Public Sub OpensWithTheDashboardTabAndATickingClock()
        Dim window As MainForm = NewWindow()
        window.Show()

        Dim first As k.DataTableView = Assert.IsType(Of k.DataTableView)(window.ContentTabControl1.TabPages(0))
        Assert.IsType(Of WeeklyChart.DashboardForm)(first.Content)
        Assert.Same(first, window.ContentTabControl1.SelectedTab)
        Assert.True(first.Content.Visible)
        Assert.Equal(#5/10/2024 2:49:40 PM#.ToString(), window.StatusLabel1.Text)
        Assert.True(window.Timer1.Enabled)

        ' Timer1 adds one second per tick and shows the new time.
        Pump(Function() aj.AppContext.CurrentTime >= #5/10/2024 2:49:41 PM#, 5000)
        Assert.True(aj.AppContext.CurrentTime >= #5/10/2024 2:49:41 PM#)
        Pump(Function() window.StatusLabel1.Text = aj.AppContext.CurrentTime.ToString(), 2000)
        Assert.Equal(aj.AppContext.CurrentTime.ToString(), window.StatusLabel1.Text)
    End Sub

    <Fact>
    Public Sub ASecondLoadBringsBackTheStoredDashboardTab()
        Dim window As MainForm = NewWindow()
        window.Show()
        Dim dashboard As Object = window._queryResult
        Dim other As New Form()
        _forms.Add(other)
        window.ContentTabControl1.TabBinder.AddPage(other)
        Assert.NotSame(dashboard, window.ContentTabControl1.SelectedTab)

        Invoke(window, "OnFormLoad", window, EventArgs.Empty)

        Assert.Same(dashboard, window._queryResult)
        Assert.Same(dashboard, window.ContentTabControl1.SelectedTab)
        Assert.Equal(2, window.ContentTabControl1.TabCount)
    End Sub

    <Fact>
    Public Sub WithoutAConnectionTheLoadIsRetriedAndThePollStaysOff()
        Dim window As MainForm = NewWindow()
        Field(window, "_isConnected").SetValue(window, False)

        Invoke(window, "OnBackgroundLoadCompleted", window, Nothing)

        Assert.True(window.BackgroundWorker1.IsBusy)
        Assert.False(window.Timer2.Enabled)
    End Sub

    <Fact>
    Public Sub AfterLoadOnlyAnExpiryStrictlyBeforeTheServerTimeOpensTheRenewal()
        Dim seen As New List(Of dw.DetailDialog)
        Dim closer As Windows.Forms.Timer = Dismisser(seen)
        Try
            For Each expiry As String In {#5/10/2024 2:49:40 PM#.ToString(), #5/10/2024 2:49:39 PM#.ToString()}
                Dim window As MainForm = NewWindow()
                Dim licence As New Licensing.LicenseRecord()
                licence.ExpireDate = expiry
                Field(window, "_connectionInfo").SetValue(window, licence)
                Field(window, "_isConnected").SetValue(window, True)
                Invoke(window, "OnBackgroundLoadCompleted", window, Nothing)
                ' Connected: the ten-second poll starts either way.
                Assert.True(window.Timer2.Enabled)
                Assert.Equal(10110, window.Timer2.Interval)
                Pump(Function() Not window.BackgroundWorker2.IsBusy)
            Next
        Finally
            closer.Dispose()
        End Try
        ' The equal expiry passed; the one a second earlier opened the renewal once and marked
        ' the session as running on an expired licence.
        Assert.Single(seen)
        Assert.False(CBool(Field(_forms(0), "_isRunning").GetValue(_forms(0))))
        Assert.True(CBool(Field(_forms(1), "_isRunning").GetValue(_forms(1))))
    End Sub

    <Fact>
    Public Sub APollThatReadsNoServerTimeRefreshesNoLicenceData()
        Dim window As MainForm = NewWindow()
        Dim profile As Object = Field(window, "_dataSet").GetValue(window)
        Dim licence As Object = Field(window, "_connectionInfo").GetValue(window)
        Field(window, "_isCancelled").SetValue(window, True)
        window.Timer2.Interval = 50
        window.Timer2.Enabled = True

        Pump(Function() Not CBool(Field(window, "_isCancelled").GetValue(window)))
        window.Timer2.Enabled = False

        Assert.False(CBool(Field(window, "_isCancelled").GetValue(window)))
        Assert.Same(profile, Field(window, "_dataSet").GetValue(window))
        Assert.Same(licence, Field(window, "_connectionInfo").GetValue(window))
    End Sub

    <Fact>
    Public Sub TheDashboardDrawsTheSevenDaysEndingAtTheWorkDate()
        Dim dashboard As New WeeklyChart.DashboardForm()
        _forms.Add(dashboard)
        dashboard.Show()
        Pump(Function() dashboard.LinkLabel2.Enabled)

        Dim counts = dashboard.Chart2.Series("上车数量").Points
        Dim values = dashboard.Chart2.Series("累计上车").Points
        Assert.Equal({"4", "5", "6", "7", "8", "9", "10"}, counts.Select(Function(p) p.AxisLabel).ToArray())
        Assert.Equal(7, values.Count)
        ' No database: every day and every tile reads zero.
        Assert.All(counts.Concat(values), Sub(p) Assert.Equal(0.0, p.YValue))
        Assert.Equal("0", dashboard.CommandLink1.Description)
        Assert.False(dashboard.LoadingCircle1.Active)
    End Sub

    <Fact>
    Public Sub TheDashboardTabPlotsEachDayOfTheWeekEndingAtTheWorkDateAndItsLinkReloads()
        ' Two or three rows a day from the 4th to the 10th, at the day's first and last second and
        ' at noon, saved without an ID as the program saves them; one row on each side of the week.
        Using conn As MySqlConnection = Open()
            Run(conn, "delete from 支出流水 where 日期 between '2024-05-01' and '2024-05-20'")
            For day As Integer = 0 To 6
                Dim rows As Integer = If(day = 4 OrElse day = 6, 3, 2)
                For k As Integer = 0 To rows - 1
                    Run(conn, "insert into 支出流水(日期, 酒店编号, 索取费用, 现金支付) values (@p0, @p1, @p2, @p3)",
                        #5/4/2024#.AddDays(day).AddSeconds({0, 86399, 43200}(k)), "B" & Format(#5/4/2024#.AddDays(day), "yyyyMMdd") & "000" & (k + 1), k, 20 * (day + 1) + 5.25 * k)
                Next
            Next
            Run(conn, "insert into 支出流水(日期, 酒店编号, 索取费用, 现金支付) values ('2024-05-03 23:59:59', 'B202405030001', 0, 1000), ('2024-05-11 00:00:00', 'B202405110001', 0, 1000)")
        End Using
        Dim login As fs.CommandArgs = aj.AppContext.UserConnectionArgs
        TestDatabase.LogIn()
        Try
            Dim window As MainForm = NewWindow()
            window.Show()
            Dim dashboard = DirectCast(DirectCast(window.ContentTabControl1.TabPages(0), k.DataTableView).Content, WeeklyChart.DashboardForm)
            Pump(Function() dashboard.LinkLabel2.Enabled)

            Dim counts = dashboard.Chart2.Series("上车数量").Points
            Assert.Equal({"4", "5", "6", "7", "8", "9", "10"}, counts.Select(Function(p) p.AxisLabel).ToArray())
            Assert.Equal({2.0, 2, 2, 2, 3, 2, 3}, counts.Select(Function(p) p.YValue).ToArray())
            ' Each day's cash paid less the fees claimed.
            Assert.Equal({44.25, 84.25, 124.25, 164.25, 312.75, 244.25, 432.75}, dashboard.Chart2.Series("累计上车").Points.Select(Function(p) p.YValue).ToArray())
            ' The work date's tiles, then the day before's, fractions kept.
            Assert.Equal({"3", "432.75", "2", "244.25"}, {dashboard.CommandLink3.Description, dashboard.CommandLink4.Description, dashboard.CommandLink1.Description, dashboard.CommandLink2.Description})
            Assert.False(dashboard.LoadingCircle1.Active)

            Using conn As MySqlConnection = Open()
                Run(conn, "insert into 支出流水(日期, 酒店编号, 索取费用, 现金支付) values ('2024-05-10 18:00:00', 'B202405100004', 0, 100)")
            End Using
            Invoke(dashboard, "LinkLabel2_LinkClicked", dashboard.LinkLabel2, Nothing)
            Assert.False(dashboard.LinkLabel2.Enabled)
            Pump(Function() dashboard.LinkLabel2.Enabled)
            Assert.Equal({"4", "532.75"}, {dashboard.CommandLink3.Description, dashboard.CommandLink4.Description})
            Assert.Equal(4.0, counts(6).YValue)

            ' A password with a semicolon spoils the connection string: the reload's error is shown
            ' and the chart keeps the last load.
            Dim spoilt As fs.CommandArgs = aj.AppContext.UserConnectionArgs
            spoilt.Password = "a;b"
            aj.AppContext.UserConnectionArgs = spoilt
            Dim messages As New List(Of Form)
            Using MessageBoxes.Closer(messages)
                Invoke(dashboard, "LinkLabel2_LinkClicked", dashboard.LinkLabel2, Nothing)
                Pump(Function() dashboard.LinkLabel2.Enabled)
            End Using
            Assert.Single(messages)
            Assert.Equal(4.0, counts(6).YValue)
            Assert.Equal("4", dashboard.CommandLink3.Description)
        Finally
            aj.AppContext.UserConnectionArgs = login
        End Try
    End Sub
End Class
