' Hosts the main window. On load it places a dashboard form in the content tab control, starts a
' one-second clock that advances the shared current time shown in the status bar, and starts a
' background load. The first worker checks for a connection, copies a time read from MySQL into
' the shared current time and fetches the account's license record. Its completion handler then
' either checks the expiry date or restarts itself. A second worker re-reads the time and
' refreshes the account's profile and record; a periodic timer starts it, and so does closing the
' renewal dialog.
Imports BS.NavigationBar
Imports MySql.Data.MySqlClient

Namespace App.Forms3
    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

#Region "全局变量"
        ''' <summary>
        ''' _queryParams holds the dashboard form made on the first load and _queryResult holds what
        ''' LoadFormIntoTab returned for it. _isLoaded makes any later Load event rebind that result
        ''' instead of building a new form.
        ''' </summary>
        Public _queryParams As Object
        Public _queryResult As Object
        Public _isLoaded As Boolean
        Public _priceParams As Object
        Public _priceResult As Object
        Public _isPriceLoaded As Boolean
        Public HeaderModel As Object
        Public HeaderView As Object
        Public HeaderViewReady As Boolean
        Public FooterModel As Object
        Public FooterView As Object
        Public FooterViewReady As Boolean
        Public BodyModel As Object
        Public BodyView As Object
        Public BodyViewReady As Boolean
        Public SidebarModel As Object
        Public SidebarView As Object
        Public SidebarViewReady As Boolean
        Public ToolbarModel As Object
        Public ToolbarView As Object
        Public ToolbarViewReady As Boolean
        Public MenuModel As Object
        Public MenuView As Object
        Public MenuViewReady As Boolean
        Public GridModel As Object
        Public GridView As Object
        Public GridViewReady As Boolean
        Public ChartModel As Object
        Public ChartView As Object
        Public ChartViewReady As Boolean
        ''' <summary>
        ''' Opening the renewal dialog sets both flags. _isBusy is cleared once the dialog closes,
        ''' while _isRunning stays set.
        ''' </summary>
        Private _isBusy As Boolean = False
        Private _isRunning As Boolean = False
        ''' <summary>
        ''' Starts as an empty license record. Each successful background read replaces it through
        ''' ResolveValue, and its expiry date drives the renewal check.
        ''' </summary>
        Private _connectionInfo As Object = New Licensing.LicenseRecord()
        ''' <summary>
        ''' Replaced with the result of VerifyCode each time the second worker finds a row.
        ''' </summary>
        Private _dataSet As Object = New App.Profiles.AccountProfile()
        ''' <summary>
        ''' Written on the worker thread in RunBackgroundLoad and read in the completion handler.
        ''' There it chooses between the expiry check and a retry of the load.
        ''' </summary>
        Private _isConnected As Boolean = False
        ''' <summary>
        ''' Holds whether the second worker's time query returned a row, and that result decides
        ''' whether the account data is refreshed.
        ''' </summary>
        Private _isCancelled As Boolean = False
        ''' <summary>
        ''' Created once in Online mode. Its MySqlClient gets the user's connection arguments on
        ''' load, and both workers cast its current row to the MySqlConnection they query.
        ''' </summary>
        Private _connection As Object = New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Online)
#End Region

#Region "控件"
        Friend WithEvents _menuStrip As System.Windows.Forms.MenuStrip
        Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
        Friend WithEvents _statusStrip As System.Windows.Forms.StatusStrip
        Friend WithEvents _naviBar As BS.NavigationBar.NaviBar
        Friend WithEvents _splitter As Splitters.ThreeDSplitter
        Friend WithEvents _tabControl As i.ContentTabControl
        Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
        Friend WithEvents _statusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _naviBand As BS.NavigationBar.NaviBand
        Friend WithEvents _systemSettingsMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _helpMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _firstToolButton As System.Windows.Forms.ToolStripButton
        Friend WithEvents _firstSeparator As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents _buttonPanel As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents _firstImageButton As ImageHoverControls.ImageButton
        Friend WithEvents _secondImageButton As ImageHoverControls.ImageButton
        Friend WithEvents _userStatusLabel As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _loadWorker As System.ComponentModel.BackgroundWorker
        Friend WithEvents _clockTimer As System.Windows.Forms.Timer
        Friend WithEvents _saveWorker As System.ComponentModel.BackgroundWorker
        Friend WithEvents _aboutMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _renewMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _changePasswordMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
        Friend WithEvents _updateMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _thirdImageButton As ImageHoverControls.ImageButton
        Friend WithEvents _basicSettingsMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _priceTableMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _freightManageMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _freightQueryMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _addInquiryMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _addShipmentMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _secondSeparator As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents _inquiryRecordMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _shipmentRecordMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _dataStatsMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _shipmentStatsMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _inquiryStatsMenu As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents _secondToolButton As System.Windows.Forms.ToolStripButton
        Friend WithEvents _thirdSeparator As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents _thirdToolButton As System.Windows.Forms.ToolStripButton
        Friend WithEvents _fourthSeparator As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents _fourthToolButton As System.Windows.Forms.ToolStripButton
#End Region

        ''' <summary>
        ''' Only builds the designer controls; all data work waits for the Load event.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

#Region "父窗体控制"
        ''' <summary>
        ''' Every close goes to ExitApplication whatever the CloseReason is, and e.Cancel is never
        ''' set, so the form cannot refuse to close.
        ''' </summary>
        Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            ExitApplication()
        End Sub

        ''' <summary>
        ''' Only the first Load creates the dashboard; any later Load reuses the stored result.
        ''' After that it starts the clock, shows the current time and hands the connection
        ''' arguments to the client. It then starts the worker from ReadCacheValue only if that
        ''' worker is idle, so a repeated Load cannot start a second run.
        ''' </summary>
        Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            If Not _isLoaded Then
                _queryParams = New WeeklyChart.DashboardForm()
                _queryResult = LoadFormIntoTab(GetTabControlHost(GetTabControl(Me)), _queryParams)
                _isLoaded = True
            Else
                BindRecordToTab(GetTabControlHost(GetTabControl(Me)), CType(_queryResult, k.DataTableView))
            End If
            '开启系统时间,每个窗体是这一个时间 2015年6月22日
            SetTimerEnabled(ReadSessionState(Me), True)
            SetItemText(GetStatusLabel1(Me), ConcatText(Localization.StringTable.GetString(6150), aj.AppContext.CurrentTime.ToString()))
            ProcessItem(CType(_connection, DataAccess2.ConnectionManager).MySqlClient, aj.AppContext.UserConnectionArgs)
            SetTimerEnabled(ReadSessionState(Me), True)
            SetWorkerReportsProgress(ReadCacheValue(Me), True)
            SetWorkerSupportsCancellation(ReadCacheValue(Me), True)
            If Not IsWorkerBusy(ReadCacheValue(Me)) Then
                StartBackgroundWork(ReadCacheValue(Me))
            End If
        End Sub
#End Region

#Region "顶部标签页控制"
        ''' <summary>
        ''' Fills entries 1 and 2 of the event's point array around the tab index. For index 10 they
        ''' become (8,2) and (12,0). Entry 0 keeps whatever the caller set, and the array needs at
        ''' least three entries.
        ''' </summary>
        Private Sub DrawTabArrow(ByVal sender As Object, ByVal e As i.ContentTabControl.TabDrawEventArgs) Handles ContentTabControl1.DrawArrow
            ' 初始化绘制标签图标需要的参数
            CType(GetTabPageData(e), Point())(1) = New Point(GetTabPageIndex(e) - 2, 2)
            CType(GetTabPageData(e), Point())(2) = New Point(GetTabPageIndex(e) + 2, 0)
        End Sub
#End Region

#Region "统计当次使用时间"
        ''' <summary>
        ''' Adds one second per tick instead of reading the system clock. The displayed time is
        ''' therefore the last database value plus elapsed ticks, and it lags whenever ticks are
        ''' delayed.
        ''' </summary>
        Private Sub AdvanceClock(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
            aj.AppContext.CurrentTime = aj.AppContext.CurrentTime.AddSeconds(1)
            SetItemText(GetStatusLabel1(Me), ConcatText(Localization.StringTable.GetString(6150), aj.AppContext.CurrentTime.ToString()))
        End Sub
#End Region

#Region "SQL数据库工具"
        ''' <summary>
        ''' Runs the query text from the string table on the given connection. If a row comes back,
        ''' the first column is read as a date into the ByRef argument and the function returns
        ''' True. No row, or any exception such as a closed connection or a non-date column, returns
        ''' False and leaves the argument as it was.
        ''' </summary>
        Private Function LoadFreightData(ByRef 时间 As Date, ByVal 数据库连接 As MySqlConnection) As Boolean
            Try
                Dim msg As String = Localization.StringTable.GetString(6164)
                Dim Sqlcmd As New Global.MySql.Data.MySqlClient.MySqlCommand(msg, 数据库连接)
                Dim SqlDr As Global.MySql.Data.MySqlClient.MySqlDataReader
                SqlDr = Sqlcmd.ExecuteReader
                If SqlDr.Read Then
                    时间 = SqlDr.GetDateTime(0)
                    SqlDr.Close()
                    Return True
                End If
                SqlDr.Close()
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Function
#End Region

#Region "后台线程"
        ''' <summary>
        ''' Runs on the worker thread. The database time and the license record are fetched only
        ''' when MoveNextRow reports a connection. Exceptions are swallowed, so a failure after
        ''' _isConnected was set still reports as connected, and _connectionInfo may keep its old
        ''' value.
        ''' </summary>
        Private Sub RunBackgroundLoad(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            Try
                _isConnected = MoveNextRow(_connection)
                If _isConnected Then
                    LoadFreightData(aj.AppContext.CurrentTime, CType(GetCurrentRow(_connection), MySqlConnection))
                    _connectionInfo = ResolveValue(aj.AppContext.AccountName, GetCurrentRow(_connection))
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Runs on the UI thread after the first worker finishes. When connected, it shows a status
        ''' text and starts the timer from ReadStartupValue at 10110 ms. It then parses the record's
        ''' expiry date with a format from the string table.
        ''' </summary>
        Private Sub OnBackgroundLoadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            If _isConnected Then
                SetItemText(GetStatusLabel2(Me), Localization.StringTable.GetString(6212))
                SetTimerEnabled(ReadStartupValue(Me), True)
                SetTimerInterval(ReadStartupValue(Me), 10110)
                Dim 到期时间 As Date = Nothing
                到期时间 = ToDateValue(FormatValue(ParseDateTime(GetExpiryDate(_connectionInfo)), Localization.StringTable.GetString(6240)))
                ' A positive CompareDates result opens the modal renewal dialog, which blocks
                ' here. After the dialog closes, the second worker is started so the record and
                ' profile reflect any renewal.
                If CompareDates(aj.AppContext.CurrentTime, 到期时间) > 0 Then
                    _isBusy = True
                    _isRunning = True
                    Dim 续费窗口 As New dw.DetailDialog()
                    ShowModalDialog(续费窗口)
                    _isBusy = False
                    SetWorkerReportsProgress(GetSavedState(Me), True)
                    SetWorkerSupportsCancellation(GetSavedState(Me), True)
                    If Not IsWorkerBusy(GetSavedState(Me)) Then
                        StartBackgroundWork(GetSavedState(Me))
                    End If
                End If
            Else
                ' Not connected: shows a different status text and restarts the first worker, so
                ' the load repeats until a connection succeeds.
                SetItemText(GetStatusLabel2(Me), Localization.StringTable.GetString(6282))
                SetWorkerReportsProgress(ReadCacheValue(Me), True)
                SetWorkerSupportsCancellation(ReadCacheValue(Me), True)
                If Not IsWorkerBusy(ReadCacheValue(Me)) Then
                    StartBackgroundWork(ReadCacheValue(Me))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Each tick starts the second worker only if its previous run has finished, so a slow
        ''' query makes ticks be skipped, not queued. Errors are ignored, so the timer keeps
        ''' ticking.
        ''' </summary>
        Private Sub RefreshStatus(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick
            Try
                SetWorkerReportsProgress(GetSavedState(Me), True)
                SetWorkerSupportsCancellation(GetSavedState(Me), True)
                If Not IsWorkerBusy(GetSavedState(Me)) Then
                    StartBackgroundWork(GetSavedState(Me))
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Re-reads the database time into the shared current time. Only when a row returns does it
        ''' call ValidateDate with that time and replace the profile and license record. There is no
        ''' Try block here, so an exception ends the run and goes to the worker's RunWorkerCompleted
        ''' event, not to the UI thread.
        ''' </summary>
        Private Sub RunSaveWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
            _isCancelled = LoadFreightData(aj.AppContext.CurrentTime, CType(GetCurrentRow(_connection), MySqlConnection))
            If _isCancelled Then
                ValidateDate(aj.AppContext.AccountName, aj.AppContext.CurrentTime, GetCurrentRow(_connection))
                _dataSet = VerifyCode(aj.AppContext.AccountName, GetCurrentRow(_connection))
                _connectionInfo = ResolveValue(aj.AppContext.AccountName, GetCurrentRow(_connection))
            End If
        End Sub
#End Region

    End Class
End Namespace
