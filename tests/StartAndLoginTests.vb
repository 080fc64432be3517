Imports System.Reflection
Imports System.Threading

' The program's start and the rules of the login screen, through the form's own handlers.
Public Class StartAndLoginTests

    ' Holds back what a background worker posts back when it ends, so that the retry dialog and
    ' the popups of a finished login never open during the tests.
    Private Class HoldingContext
        Inherits SynchronizationContext
        Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
        End Sub
    End Class

    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Private Shared Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Dim info As FieldInfo = target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If info IsNot Nothing Then Return CType(info.GetValue(target), T)
        Return CType(target.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target, Nothing), T)
    End Function

    <Fact>
    Public Sub TheStartOpensTheLoginFormAndEndsWhenAllFormsClose()
        Dim app As New My.MyApplication()
        Invoke(app, "OnCreateMainForm")
        Dim mainForm As Form = Field(Of Form)(app, "MainForm")
        Assert.IsType(Of Views.LoginForm)(mainForm)
        Assert.Equal(ApplicationServices.ShutdownMode.AfterAllFormsClose, Field(Of ApplicationServices.ShutdownMode)(app, "ShutdownStyle"))
        mainForm.Dispose()
    End Sub

    <Fact>
    Public Sub AnEmptyAccountOrPasswordStartsNoLogin()
        Using form As New Views.LoginForm()
            Views.LoginForm._captchaText = "ab12"
            Field(Of TextBox)(form, "MyTextBox2").Text = "ab12"
            Field(Of TextBox)(form, "MyTextBox1").Text = "secret"
            Field(Of TextBox)(form, "ImagedComboBox1").Text = "  "
            Invoke(form, "Button_dl")
            Field(Of TextBox)(form, "ImagedComboBox1").Text = "user"
            Field(Of TextBox)(form, "MyTextBox1").Text = ""
            Invoke(form, "Button_dl")
            Assert.False(Field(Of ComponentModel.BackgroundWorker)(form, "BackgroundWorker2").IsBusy)
            Assert.True(Field(Of Control)(form, "CrystalButton1").Enabled)
            ' The empty-field paths return before the captcha check, which would draw a new one.
            Assert.Equal("ab12", Views.LoginForm._captchaText)
        End Using
    End Sub

    ' Runs an action with the holding context in place. Creating a form installs its own context
    ' under Mono, so this goes after the form is made.
    Private Shared Sub Held(ByVal action As Action)
        Dim previous As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New HoldingContext())
        Try
            action()
        Finally
            SynchronizationContext.SetSynchronizationContext(previous)
        End Try
    End Sub

    <Fact>
    Public Sub TheCaptchaCompareIgnoresCaseAndSpacesAndStartsTheLogin()
        Using form As New Views.LoginForm()
            Views.LoginForm._captchaText = "aB3x"
            Field(Of TextBox)(form, "ImagedComboBox1").Text = "user"
            Field(Of TextBox)(form, "MyTextBox1").Text = "secret"
            Field(Of TextBox)(form, "MyTextBox2").Text = " Ab3X "
            Held(Sub() Invoke(form, "Button_dl"))
            Assert.False(Field(Of Control)(form, "CrystalButton1").Enabled)
            Assert.True(Field(Of ComponentModel.BackgroundWorker)(form, "BackgroundWorker2").IsBusy)
            ' The worker signs in to the database with the typed account and password.
            Dim args As fs.CommandArgs = aj.AppContext.UserConnectionArgs
            Dim watch As Stopwatch = Stopwatch.StartNew()
            While args.UserId <> "user" AndAlso watch.ElapsedMilliseconds < 5000
                Thread.Sleep(10)
            End While
            Assert.Equal({"user", "secret"}, {args.UserId, args.Password})
            args.SetCredentials("", "")
        End Using
    End Sub

    <Fact>
    Public Sub TheStartUpChecksStoreAMachineCodeAndReuseIt()
        Using form As New Views.LoginForm()
            ' The hardware-ID DLL is not on this machine, so the stored code stands in for it.
            Held(Sub() Invoke(form, "Timer1_Tick", form, EventArgs.Empty))
            Dim first As String = aj.AppContext.MachineId
            Assert.NotEqual("", first)
            Assert.Equal(first, aj.AppContext.ReadStoredValue())
            Assert.True(Field(Of ComponentModel.BackgroundWorker)(form, "BackgroundWorker1").IsBusy)
        End Using
        aj.AppContext.RefreshSession()
        Using form As New Views.LoginForm()
            Held(Sub() Invoke(form, "Timer1_Tick", form, EventArgs.Empty))
            Assert.Equal(aj.AppContext.ReadStoredValue(), aj.AppContext.MachineId)
        End Using
    End Sub

    <Fact>
    Public Sub TheRetryDialogAnswersNoUnlessConfirmed()
        Using dialog As New ExitConfirmation.ConfirmationDialog("message", "caption")
            dialog.Show()
            dialog.Close()
            Assert.Equal(DialogResult.No, dialog.DialogResult)
        End Using
        Using dialog As New ExitConfirmation.ConfirmationDialog("message", "caption")
            dialog.Show()
            Assert.Equal("message", dialog.Label1.Text)
            dialog.CommandLink1.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
    End Sub
End Class
