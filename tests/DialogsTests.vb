Imports System.ComponentModel
Imports System.Reflection

' The dialogs that the main window's menus open, each driven through its own controls
' the way the user drives it. Message windows that a dialog opens are answered from a timer.
Public Class DialogsTests

    ''' <summary>
    ''' Reads a private instance field by name through reflection so a test can reach a component
    ''' the form keeps to itself. A misspelled name makes GetField return Nothing, and the test then
    ''' fails at once.
    ''' </summary>
    Private Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>
    ''' Calls a private event handler by name with a Nothing sender and the given arguments, which
    ''' is the (sender, e) shape of WinForms handlers. This runs the handler's code without raising
    ''' the event that normally calls it.
    ''' </summary>
    Private Shared Sub CallHandler(ByVal target As Object, ByVal name As String, ByVal e As EventArgs)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {Nothing, e})
    End Sub

    ' Runs act and confirms every message window it opens; returns their messages in order.
    Private Shared Function Confirming(ByVal act As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' A WinForms timer ticks on the UI thread, so it still fires while act is blocked inside a
        ' modal message window's own message loop. The 50 ms interval keeps the wait for each
        ' window short.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot, because clicking a window's button can
                               ' close it and change Application.OpenForms while the loop runs.
                               For Each f In Application.OpenForms.OfType(Of App.TitleBar.BorderlessForm)().ToList()
                                   ' Only visible windows are read and clicked, so a window that
                                   ' is already closing is not counted a second time.
                                   If f.Visible Then
                                       seen.Add(f.Label1.Text)
                                       f.CommandLink1.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            ' Disposing in Finally stops the timer even when act throws, so later tests do not get
            ' their windows clicked.
            t.Dispose()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub ChangePassword_ValidatorNeedsAllBoxesAndAMatchingConfirmation()
        Using form As New Validation.RegistrationForm()
            form.Show()
            Dim validator = DirectCast(Member(form, "_validator1"), Itboy.Components.Validator)
            ' With every box empty the validator fails. The later steps show that a mismatched
            ' confirmation fails, a match passes, and clearing the old password fails again.
            Assert.False(validator.Validate())
            form.MyTextBox1.Text = "old1"
            form.MyTextBox3.Text = "new1"
            form.MyTextBox4.Text = "new2"
            Assert.False(validator.Validate())
            form.MyTextBox4.Text = "new1"
            Assert.True(validator.Validate())
            form.MyTextBox1.Text = ""
            Assert.False(validator.Validate())
        End Using
    End Sub

    <Fact>
    Public Sub ChangePassword_SendsTheChangeAndShowsTheAnswer()
        ' The shared login state is saved here and put back in Finally, because the dialog reads
        ' these shared members and other tests depend on them.
        Dim login = aj.AppContext.UserConnectionArgs
        aj.AppContext.AccountInput = "user1"
        aj.AppContext.UserConnectionArgs = New fs.CommandArgs()
        aj.AppContext.UserConnectionArgs.SetCredentials("user1", "old1")
        Try
            Using form As New Validation.RegistrationForm()
                form.Show()
                form.MyTextBox1.Text = "old1"
                form.MyTextBox3.Text = "new1"
                form.MyTextBox4.Text = "new1"
                ' The captcha box is filled from the form's shared CaptchaText in upper case. The
                ' captcha check then passes, and the click goes on to the service call.
                form.MyTextBox5.Text = CStr(Validation.RegistrationForm.CaptchaText).ToUpper()
                ' The service refuses here; its answer is shown once. (The failure message and the
                ' success reply are both hidden strings, so what follows the answer is not checked.)
                Dim messages = Confirming(Sub() form.CommandLink1.PerformClick())
                Assert.Equal(1, messages.Count)
            End Using
        Finally
            aj.AppContext.AccountInput = ""
            aj.AppContext.UserConnectionArgs = login
        End Try
    End Sub

    <Fact>
    Public Sub PhoneRegistration_WrongCaptchaIsRefused_RefusedServiceClosesWithItsMessage()
        Using owner As New Form()
            owner.Show()
            ' The dialog is given the owner form, and the dialog hides it while open, as the next
            ' assertion checks.
            Dim form As New Registration.RegistrationForm(owner, "13800138000", "2024-05-01")
            form.Show()
            Assert.False(owner.Visible)
            Assert.Equal("13800138000", form.MyTextBox1.Text)
            form.MyTextBox3.Text = "abc123"
            form.MyTextBox4.Text = "abc123"
            ' The captcha is digits only.
            form.MyTextBox5.Text = "x"
            ' A wrong captcha shows exactly one message, and the form stays open for another try.
            Assert.Equal({"校验码错误！"}, Confirming(Sub() form.CommandLink1.PerformClick()))
            Assert.False(form.IsDisposed)

            ' DoWork is called directly on the test thread instead of through the worker, so the
            ' completed handler can run right after with no background thread to wait for.
            CallHandler(form, "BackgroundWorker1_DoWork", New DoWorkEventArgs(Nothing))
            ' The completed arguments carry no result, no error and no cancellation. The handler
            ' shows one message and then disposes the form.
            Dim messages = Confirming(Sub() CallHandler(form, "BackgroundWorker1_RunWorkerCompleted", New RunWorkerCompletedEventArgs(Nothing, Nothing, False)))
            Assert.Equal({"再获取一个试试"}, messages)
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsDialog_ShowsTheStoredSettingsAndSavesOnOk()
        ' Known values are stored first so that the dialog's boxes can be checked against them
        ' when it loads.
        App.Settings.AppSettings.VerificationMode = gl.RunMode.Signature
        App.Settings.AppSettings.LoadMapMode = gj.CacheMode.CacheOnly
        App.Settings.AppSettings.SetMapCachePath("/tmp/map-a")
        Try
            Using dialog As New ec.SettingsDialog()
                dialog.Show()
                Assert.Equal(gl.RunMode.Signature, dialog.VerificationModeBox.SelectedItem)
                Assert.Equal(gj.CacheMode.CacheOnly, dialog.LoadMapModeBox.SelectedItem)
                Assert.Equal("/tmp/map-a", dialog.MapCachePathBox.Text)
                dialog.VerificationModeBox.SelectedItem = gl.RunMode.IpWhitelist
                dialog.LoadMapModeBox.SelectedItem = gj.CacheMode.CacheThenServer
                ' The spaces around the path are trimmed on save, as the read-back after the
                ' dialog closes shows.
                dialog.MapCachePathBox.Text = " /tmp/map-b "
                dialog.SaveButton.PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            ' These checks run after the dialog is disposed, so the values come from the stored
            ' settings and not from the dialog's controls.
            Assert.Equal(gl.RunMode.IpWhitelist, App.Settings.AppSettings.VerificationMode)
            Assert.Equal(gj.CacheMode.CacheThenServer, App.Settings.AppSettings.LoadMapMode)
            Assert.Equal("/tmp/map-b", App.Settings.AppSettings.GetMapCachePath())
        Finally
            ' Reset returns the settings to their defaults, so the values written here do not
            ' reach other tests.
            My.Settings.Reset()
        End Try
    End Sub

    <Fact>
    Public Sub HelpWizard_OpensOnTheAskedPageAndAddsEachPageOnce()
        Using wizard As New Wizard.WizardForm(3)
            wizard.Show()
            Assert.Equal(1.0, wizard.Opacity)
            Dim pages = wizard.TabControl1.TabPages
            ' Only one page is added at first, whatever page number the wizard is built with.
            Assert.Equal(1, pages.Count)
            Assert.IsType(Of hg.PressedStateStyle)(DirectCast(pages(0), k.DataTableView).Content)
            wizard.CommandLink1.PerformClick()
            Assert.Equal(2, pages.Count)
            Assert.IsType(Of hj.NormalStateStyle)(DirectCast(wizard.TabControl1.SelectedTab, k.DataTableView).Content)
            ' Going back to an existing page selects that page instead of adding another copy, so
            ' the count stays at 2.
            wizard.CommandLink3.PerformClick()
            Assert.Equal(2, pages.Count)
            Assert.Same(pages(0), wizard.TabControl1.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub About_EitherButtonCloses()
        Dim about As New BillingDialogs.AboutForm()
        about.Show()
        about.CommandLink1.PerformClick()
        Assert.True(about.IsDisposed)
        ' A fresh form is needed for the second button, because the first click disposed the
        ' earlier one.
        about = New BillingDialogs.AboutForm()
        about.Show()
        ' OnClick is protected on Control, so reflection is used to raise PngButton1's Click event
        ' the way a mouse click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(about.PngButton1, New Object() {EventArgs.Empty})
        Assert.True(about.IsDisposed)
    End Sub
End Class
