Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Threading
Imports App.Forms3

' The main window's menus, toolbar and image buttons, clicked on the window that the screens report
' back to when they close: the program's default instance of App.Forms3.MainForm (My.Forms). The
' window's exit (ExitApplication) is End, which would end the test run: no test closes the window,
' and where a check would end the program the test stops it before its exit.
Public Class MainMenuTests
    Implements IDisposable

    Private ReadOnly _previousContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly _previousMachine As String = aj.AppContext.MachineId
    Private ReadOnly _forms As Object = My.MyProject.Forms
    Private ReadOnly _slot As PropertyInfo
    Private ReadOnly _window As MainForm
    ' Exceptions that a screen throws on the UI thread (in its Load, for one). With no handler for
    ' them, Mono prints them and calls Application.Exit, which closes the main window and so ends
    ' the program; here they are kept instead.
    Private ReadOnly _uiErrors As New List(Of Exception)
    Private ReadOnly _onUiError As ThreadExceptionEventHandler = Sub(sender, e) _uiErrors.Add(e.Exception)

    Public Sub New()
        ' Worker completions come back to this thread, as they do to the program's UI thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        AddHandler Application.ThreadException, _onUiError
        aj.AppContext.CurrentTime = #5/10/2024 2:49:40 PM#
        _slot = _forms.GetType().GetProperties().Single(Function(p) p.PropertyType Is GetType(MainForm))
        _window = DirectCast(_slot.GetValue(_forms), MainForm)
        _window.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Stops the clock, the poll and the load worker's retries; the window is disposed, not
            ' closed, so its closing handler (the exit) does not run.
            _window.Timer1.Enabled = False
            If _window.Timer2 IsNot Nothing Then _window.Timer2.Enabled = False
            _window.BackgroundWorker1 = Nothing
            _slot.SetValue(_forms, Nothing)
        Finally
            RemoveHandler Application.ThreadException, _onUiError
            aj.AppContext.MachineId = _previousMachine
            SynchronizationContext.SetSynchronizationContext(_previousContext)
        End Try
    End Sub

    Private ReadOnly Property Tabs As TabControl
        Get
            Return _window.ContentTabControl1
        End Get
    End Property

    ' The screen in the tab on show.
    Private Function Shown() As Form
        Return DirectCast(Tabs.SelectedTab, k.DataTableView).Content
    End Function

    ' A click on an image button, on the button itself.
    Private Shared Sub Press(ByVal button As Control)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
    End Sub

    Private Sub SetField(ByVal name As String, ByVal value As Object)
        GetType(MainForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(_window, value)
    End Sub

    Private Function GetField(ByVal name As String) As Object
        Return GetType(MainForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_window)
    End Function

    ' Opens a screen with one click, checks that a second click brings back its tab rather than a
    ' second screen, and returns the screen.
    Private Function OpensOnce(ByVal click As Action, ByVal again As Action, ByVal kind As Type) As Form
        Dim count As Integer = Tabs.TabCount
        click()
        Assert.Equal(count + 1, Tabs.TabCount)
        Dim screen As Form = Shown()
        Assert.IsType(kind, screen)
        Assert.True(screen.Visible)
        Tabs.SelectedIndex = 0
        again()
        Assert.Equal(count + 1, Tabs.TabCount)
        Assert.Same(screen, Shown())
        Return screen
    End Function

    <Fact>
    Public Sub EachScreenMenuOpensItsScreenOnceAndAnewAfterItCloses()
        Dim menus As New List(Of Tuple(Of ToolStripItem, Type)) From {
            Tuple.Create(Of ToolStripItem, Type)(_window.PriceTableMenuItem, GetType(App.Forms2.MainForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.FreightQueryMenuItem, GetType(App.Directions.MainForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.AddDispatchMenuItem, GetType(App.Search.MainForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.InquiryLogMenuItem, GetType(hx.ToolbarData)),
            Tuple.Create(Of ToolStripItem, Type)(_window.DispatchLogMenuItem, GetType(ht.ReportForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.DispatchStatsMenuItem, GetType(GridReports.ReportGridForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.InquiryStatsMenuItem, GetType(DataReports.DataReportForm))}
        For Each menu In menus
            Dim item As ToolStripItem = menu.Item1
            Dim screen As Form = OpensOnce(Sub() item.PerformClick(), Sub() item.PerformClick(), menu.Item2)
            ' Closing the screen takes its tab away and clears its flag, so the next click opens a
            ' new one.
            Dim count As Integer = Tabs.TabCount
            screen.Close()
            Assert.Equal(count - 1, Tabs.TabCount)
            item.PerformClick()
            Assert.Equal(count, Tabs.TabCount)
            Assert.IsType(menu.Item2, Shown())
            Assert.NotSame(screen, Shown())
        Next
        ' The add-shipment screen opens, but each time its Load stops at a late-bound member whose
        ' name is a hidden string (the stand-in gives "").
        Assert.Equal(2, _uiErrors.Count)
        Assert.All(_uiErrors, Sub(ex) Assert.IsType(Of MissingMemberException)(ex))
    End Sub

    <Fact>
    Public Sub ToolbarAndImageButtonsOpenTheScreensOfTheirMenuItems()
        OpensOnce(Sub() _window.ToolStripButton2.PerformClick(), Sub() _window.DispatchStatsMenuItem.PerformClick(), GetType(GridReports.ReportGridForm))
        OpensOnce(Sub() _window.ToolStripButton3.PerformClick(), Sub() _window.InquiryStatsMenuItem.PerformClick(), GetType(DataReports.DataReportForm))
        OpensOnce(Sub() _window.ToolStripButton4.PerformClick(), Sub() _window.InquiryLogMenuItem.PerformClick(), GetType(hx.ToolbarData))
        OpensOnce(Sub() Press(_window.ImageButton1), Sub() _window.FreightQueryMenuItem.PerformClick(), GetType(App.Directions.MainForm))
        OpensOnce(Sub() Press(_window.ImageButton3), Sub() _window.AddDispatchMenuItem.PerformClick(), GetType(App.Search.MainForm))
        ' Only the add-shipment screen's Load stops (at its hidden member name).
        Assert.IsType(Of MissingMemberException)(Assert.Single(_uiErrors))
    End Sub

    <Fact>
    Public Sub AddInquiryStopsInItsScreensConstructorAndOpensNothing()
        ' The add-inquiry screen's constructor sets a property whose name is a hidden string (the
        ' stand-in gives ""), late-bound: it throws there, from the menu as from the image button.
        Dim fromMenu As Exception = Record.Exception(Sub() _window.AddInquiryMenuItem.PerformClick())
        Dim fromButton As Exception = Record.Exception(Sub() Press(_window.ImageButton2))
        Assert.IsAssignableFrom(Of MissingMemberException)(fromMenu)
        Assert.IsAssignableFrom(Of MissingMemberException)(fromButton.InnerException)
        Assert.False(_window.BodyViewReady)
        Assert.Equal(1, Tabs.TabCount)
    End Sub

    <Fact>
    Public Sub TheFreightQuerysQuoteGoesToTheOpenAddInquiryScreen()
        ' The add-inquiry screen as its constructor leaves it, open in its tab.
        Dim inquiry = DirectCast(FormatterServices.GetUninitializedObject(GetType(Hardware.MainForm)), Hardware.MainForm)
        Try
            GetType(Hardware.MainForm).GetConstructor(Type.EmptyTypes).Invoke(inquiry, Nothing)
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is MissingMemberException
        End Try
        Dim page As New k.DataTableView(inquiry)
        Tabs.TabPages.Add(page)
        _window.BodyModel = inquiry
        _window.BodyView = page
        _window.BodyViewReady = True

        _window.FreightQueryMenuItem.PerformClick()
        Dim query = DirectCast(Shown(), App.Directions.MainForm)
        query.MyTextBox2.Text = "client"
        query.MyTextBox5.Text = "12.5"
        query.MyComboBox1.Text = "from"
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(query.Label15, {EventArgs.Empty})

        Assert.Same(page, Tabs.SelectedTab)
        Assert.Equal({"client", "12.5", "from"}, {inquiry.MyTextBox2.Text, inquiry.MyTextBox5.Text, inquiry.MyComboBox1.Text})
    End Sub

    ' The update item opens the login (Views.LoginForm) the same way; its Load draws a captcha from
    ' a character list that is a hidden string, and under the stand-in that draw never ends, so the
    ' login is not opened here.
    <Fact>
    Public Sub TheDialogItemsOpenTheirDialogs()
        Dim dialogs As New List(Of Tuple(Of ToolStripItem, Type)) From {
            Tuple.Create(Of ToolStripItem, Type)(_window.ChangePasswordMenuItem, GetType(Validation.RegistrationForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.BasicSettingsMenuItem, GetType(ec.SettingsDialog)),
            Tuple.Create(Of ToolStripItem, Type)(_window.AboutMenuItem, GetType(BillingDialogs.AboutForm)),
            Tuple.Create(Of ToolStripItem, Type)(_window.RenewMenuItem, GetType(dw.DetailDialog)),
            Tuple.Create(Of ToolStripItem, Type)(_window.ToolStripButton1, GetType(Wizard.WizardForm))}
        For Each dialog In dialogs
            Dim seen As New List(Of Form)
            Dim closer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each open As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                            seen.Add(open)
                                            open.Close()
                                        Next
                                    End Sub
            closer.Start()
            Try
                dialog.Item1.PerformClick()
            Finally
                closer.Dispose()
                For Each f As Form In seen
                    f.Dispose()
                Next
            End Try
            Assert.Single(seen)
            Assert.IsType(dialog.Item2, seen(0))
        Next
        Assert.Equal(1, Tabs.TabCount)
    End Sub

    ' The ten-second poll's completion, as the poll worker raises it after reading the server time.
    Private Sub PollCompletes()
        SetField("_isCancelled", True)
        GetType(BackgroundWorker).GetMethod("OnRunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_window.BackgroundWorker2, {New RunWorkerCompletedEventArgs(Nothing, Nothing, False)})
    End Sub

    Private Shared Function Licence(ByVal expiry As Date) As Licensing.LicenseRecord
        Dim record As New Licensing.LicenseRecord()
        record.ExpireDate = expiry.ToString()
        Return record
    End Function

    Private Shared Function Profile(ByVal machineCode As String) As App.Profiles.AccountProfile
        Dim record As New App.Profiles.AccountProfile()
        record.DianNaoShiBieMa = machineCode
        Return record
    End Function

    <Fact>
    Public Sub ThePollsMachineCodeCheckPassesOnlyForThisMachinesBinding()
        aj.AppContext.MachineId = "PC-1"
        SetField("_connectionInfo", Licence(#6/1/2024#))
        ' A mismatch stops the poll, shows its message and ends the program. Without the poll's
        ' timer the first of these steps throws, so the test sees the mismatch and never the end.
        _window.Timer2 = Nothing
        ' The licence store refuses, so the poll never replaces the window's blank profile: the
        ' check does not pass.
        Dim blank As Exception = Record.Exception(Sub() PollCompletes())
        Assert.IsType(Of NullReferenceException)(blank.InnerException)
        ' The compare is case-sensitive.
        SetField("_dataSet", Profile("pc-1"))
        Dim otherCase As Exception = Record.Exception(Sub() PollCompletes())
        Assert.IsType(Of NullReferenceException)(otherCase.InnerException)
        SetField("_dataSet", Profile("PC-1"))
        PollCompletes()
    End Sub

    <Fact>
    Public Sub ThePollsExpiryCheckOpensTheRenewalOnlyPastTheExpiryAndOneAtATime()
        aj.AppContext.MachineId = "PC-1"
        SetField("_dataSet", Profile("PC-1"))
        Dim seen As New List(Of dw.DetailDialog)
        Dim busy As New List(Of Boolean)
        Dim closer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each open As dw.DetailDialog In Application.OpenForms.OfType(Of dw.DetailDialog)().ToList()
                                        seen.Add(open)
                                        busy.Add(CBool(GetField("_isBusy")))
                                        open.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            ' An expiry equal to the server time passes; one a second earlier opens the renewal, and
            ' the session carries on (it was not already running on an expired licence).
            SetField("_connectionInfo", Licence(#5/10/2024 2:49:40 PM#))
            PollCompletes()
            Assert.Empty(seen)
            SetField("_connectionInfo", Licence(#5/10/2024 2:49:39 PM#))
            PollCompletes()
            Assert.Single(seen)
            ' The check is marked busy while its renewal is open, and free again after.
            Assert.Equal({True}, busy)
            Assert.False(CBool(GetField("_isBusy")))
            ' A completion that comes while a renewal is open skips the check.
            SetField("_isBusy", True)
            PollCompletes()
            Assert.Single(seen)
            ' A session that the load's own check found expired (_isRunning) gets a message and the
            ' program's end instead of the renewal: that branch is not run here.
        Finally
            closer.Dispose()
        End Try
    End Sub
End Class
