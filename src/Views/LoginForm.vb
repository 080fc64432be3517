' Runs the login window from startup to hand-off: loading builds the connection string, draws a
' captcha and initializes audio, then Timer1 fires once to check a file hash, settle the machine
' id and start BackgroundWorker1, which tests the database and reads the server time. On success
' Timer2 reveals the inputs one group at a time while Timer3 slides them left. Submitting
' validates the fields and the captcha locally, then BackgroundWorker2 tests a connection built
' from the typed credentials, and its completion handler checks the stored password and machine
' binding, records the login and opens the main form. Every failed attempt replaces the shared
' _captchaText.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

Namespace Views
Friend Class LoginForm
    ''' <summary>
    ''' Reveal counter for Timer2: values 0 to 3 each show one group of controls, and any higher
    ''' value stops the timer.
    ''' </summary>
    Private _step As Integer
    ''' <summary>
    ''' Set by BackgroundWorker1 on its worker thread and read by its completion handler on the UI
    ''' thread.
    ''' </summary>
    Private _connected As Boolean
    ''' <summary>
    ''' Set by BackgroundWorker2 on its worker thread and read by its completion handler on the UI
    ''' thread.
    ''' </summary>
    Private _loginConnected As Boolean
    ''' <summary>
    ''' Compared in Timer1 with the hash of a file under the startup folder; any mismatch ends the
    ''' process.
    ''' </summary>
    Private _expectedFileHash As String
    ''' <summary>
    ''' Holds the pointer from HearID32; it stays IntPtr.Zero if that call throws, and
    ''' PtrToStringAnsi then returns Nothing, which Timer1 turns into an empty string.
    ''' </summary>
    Private _machineIdPointer As IntPtr
    ''' <summary>
    ''' Connection used for the startup check; its connection string must be built in LoginLoading
    ''' before Timer1 starts BackgroundWorker1.
    ''' </summary>
    Private _connectionManager As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.MySql)
    ''' <summary>
    ''' Current captcha text, shared across instances; every new captcha overwrites it and Button_dl
    ''' compares it without regard to case.
    ''' </summary>
    Public Shared _captchaText As String = ""

    Private Declare Function HearID32 Lib "QueryInformation32.dll" () As IntPtr

    ''' <summary>
    ''' The connection string is built first because the worker that Timer1 starts depends on it;
    ''' IsReady stays False until BackgroundWorker1 reports a working connection.
    ''' </summary>
    Private Sub LoginLoading(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _connectionManager.MySqlClient.BuildConnectionString(aj.AppContext.DefaultConnectionArgs)
        IsReady = False
        Me.BsProgressBar1.StartScrolling()
        _captchaText = CreateValidateCode(4)
        GetDynamicPassword(_captchaText)
        Me.Label1.Text = Localization.StringTable.GetString(14268)
        Try
            ' A nonzero result from Initialize counts as success; on failure a message is shown
            ' and settings are not loaded, and any exception is swallowed so startup goes on.
            aj.AppContext.AudioReady = an.AudioSystem.Initialize(44100, 32, an.AudioSystem.AudioFormatKind.Default) <> 0
            If aj.AppContext.AudioReady Then
                App.Startup.SettingsLoader.LoadSettings()
            Else
                Dim messageForm As New App.TitleBar.BorderlessForm(Localization.StringTable.GetString(14762), Localization.StringTable.GetString(6344))
                messageForm.ShowDialog()
            End If
        Catch ex As Exception
        End Try
        aj.AppContext.RefreshSession()
        ' Timer1 turns itself off on its first tick, so the startup checks run once.
        Me.Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Called only after the startup connection succeeds; it swaps the progress bar for the inputs
    ''' and starts Timer2 (a reveal every 150 ms) and Timer3 (a 10-pixel slide every 10 ms).
    ''' </summary>
    Private Sub ShowLoginControls()
        LinkLabel1.Enabled = True
        Panel1.Left = Panel1.Left - 90
        PngButton1.Visible = True
        BsProgressBar1.StopScrolling()
        BsProgressBar1.Visible = False
        Label1.Visible = False
        Timer2.Enabled = True
        Timer2.Interval = 150
        Timer3.Enabled = True
        Timer3.Interval = 10
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Select Case _step
            Case 0
                Label4.Visible = True
                ImagedComboBox1.Visible = True
            Case 1
                Label5.Visible = True
                MyTextBox1.Visible = True
            Case 2
                pictureBox2.Visible = True
                Label6.Visible = True
                MyTextBox2.Visible = True
            Case 3
                CrystalButton1.Visible = True
            Case Else
                Timer2.Enabled = False
        End Select
        _step = _step + 1
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Each visible group moves 10 pixels per tick until its input reaches x ≤ 300; for example
        ' a box at 350 takes five ticks (350, 340, 330, 320, 310, 300).
        If ImagedComboBox1.Left > 300 And ImagedComboBox1.Visible Then
            Label4.Left = Label4.Left - 10
            ImagedComboBox1.Left = ImagedComboBox1.Left - 10
        End If
        If MyTextBox1.Left > 300 And MyTextBox1.Visible Then
            Label5.Left = Label5.Left - 10
            MyTextBox1.Left = MyTextBox1.Left - 10
        End If
        If MyTextBox2.Left > 300 And MyTextBox2.Visible Then
            pictureBox2.Left = pictureBox2.Left - 10
            Label6.Left = Label6.Left - 10
            MyTextBox2.Left = MyTextBox2.Left - 10
        End If
        If CrystalButton1.Left > 300 And CrystalButton1.Visible Then
            CrystalButton1.Left = CrystalButton1.Left - 10
        End If
        ' The button is revealed last, so once it is in place every group is, and the timer can
        ' stop.
        If CrystalButton1.Left <= 300 And CrystalButton1.Visible Then
            Timer3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 创建验证码
    ''' </summary>
    Private Function CreateValidateCode(ByVal length As Integer) As String
        ' Entries come from a comma-separated list, and draws repeat until four are accepted.
        Dim allcharacter As String = Localization.StringTable.GetString(14784)
        Dim strarr() As String = allcharacter.Split(","c)
        Dim Str As String = ""
        Dim ss As Integer = -1
        Dim rnd As New Random()
        Dim j As Integer = 0
        While j < 4
            ' After the first pass, a new Random seeded from the clock ticks is made on each pass;
            ' the Mod keeps the seed inside Integer range.
            If Not (ss = -1) Then
                Dim seed As Integer = CInt(DateTime.Now.Ticks Mod 2147483647L)
                rnd = New Random(seed)
            End If
            ' This gives indices 1 to the last entry, so entry 0 is never drawn.
            Dim index As Integer = rnd.Next(strarr.Length - 1) + 1
            If index > strarr.Length - 1 Then
                index = strarr.Length - 1
            End If
            ' A draw equal to the previous one replaces it rather than adding to it: with Str "AB"
            ' and j=2, drawing B again sets j=1 and Str "A", and the lines below append B and
            ' restore j to 2. Left cuts by characters, so this counts each entry as one character.
            If ss = index Then
                j = j - 1
                Str = Strings.Left(Str, j)
            End If
            ss = index
            Str = Str & strarr(index)
            j = j + 1
        End While
        Return Str
    End Function

    Private Sub GetDynamicPassword(ByVal number As String)
        ' The bitmap is 14 pixels wide per character and 21 high, so a four-character code gives
        ' 56×21. Each character is drawn at x = 3 + 12·i, which leaves margin on the right.
        Dim length As Integer = number.Length * 14
        Dim bm1 As New Bitmap(length, 21)
        Dim g1 As Graphics = Graphics.FromImage(bm1)
        Dim Stringfont As New Font(Localization.StringTable.GetString(14910), 10)
        Dim blackBrush As Brush = New SolidBrush(Color.Black)
        Dim redBrush As Brush = New SolidBrush(Color.FromArgb(166, 8, 8))
        g1.Clear(ColorTranslator.FromHtml(Localization.StringTable.GetString(14926)))

        Dim numberArr() As Char = number.ToCharArray()
        Dim length2 As Integer = numberArr.Length - 1
        For redsms As Integer = 0 To length2
            ' Digits are drawn in dark red and every other character in black; the font name and
            ' background colour come from the string table.
            If numberArr(redsms) >= "0"c AndAlso numberArr(redsms) <= "9"c Then
                g1.DrawString(numberArr(redsms).ToString(), Stringfont, redBrush, 3 + redsms * 12, 3)
            Else
                g1.DrawString(numberArr(redsms).ToString(), Stringfont, blackBrush, 3 + redsms * 12, 3)
            End If
        Next

        ' 将图片存入内存流
        Dim ms2 As New MemoryStream()
        bm1.Save(ms2, ImageFormat.Jpeg)
        ms2.Dispose()
        g1.Dispose()
        Stringfont.Dispose()
        blackBrush.Dispose()
        redBrush.Dispose()
        ' The old image is disposed only after the PictureBox holds the new one, so the control
        ' never paints a disposed bitmap.
        Dim oldImage As Image = Me.pictureBox2.Image
        Me.pictureBox2.Image = bm1
        If oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the captcha image gives a new code.
    ''' </summary>
    Private Sub pictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictureBox2.Click
        _captchaText = CreateValidateCode(4)
        GetDynamicPassword(_captchaText)
    End Sub

    ''' <summary>
    ''' Shows the message in a popup 35 pixels above the account combo box, with screen coordinates
    ''' taken as the form location plus the control location.
    ''' </summary>
    Private Sub ShowPopup(ByVal message As String)
        Dim captionPanel As New ControlPanels.LabelPanelControl()
        captionPanel.SetCaption(message)
        Dim popup As New eg.PopupMenu(captionPanel)
        popup.Show(New Point(Me.Location.X + ImagedComboBox1.Location.X, Me.Location.Y + ImagedComboBox1.Location.Y - 35))
    End Sub

    Private Sub CrystalButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CrystalButton1.MouseClick
        Button_dl()
    End Sub

    ''' <summary>
    ''' Checks run in order: empty account, empty password, then the captcha, where the input is
    ''' trimmed and case is ignored. Each failure stops at its own message.
    ''' </summary>
    Private Sub Button_dl()
        If ImagedComboBox1.Text.Trim() = "" Then
            ShowPopup(Localization.StringTable.GetString(14710))
            Return
        End If
        If MyTextBox1.Text.Trim() = "" Then
            ShowPopup(Localization.StringTable.GetString(14468))
            Return
        End If
        If _captchaText.ToLower() = MyTextBox2.Text.Trim().ToLower() Then
            BackgroundWorker2.WorkerReportsProgress = True
            BackgroundWorker2.WorkerSupportsCancellation = True
            If Not BackgroundWorker2.IsBusy Then
                ' The button stays disabled while the worker runs, and the completion handler's
                ' failure paths enable it again. The texts are passed as an array so the worker
                ' thread never reads the controls.
                CrystalButton1.Enabled = False
                BackgroundWorker2.RunWorkerAsync(New String() {ImagedComboBox1.Text, MyTextBox1.Text})
            End If
        Else
            ' A wrong captcha always replaces the code, so each code allows one try.
            ShowPopup(Localization.StringTable.GetString(14944))
            _captchaText = CreateValidateCode(4)
            GetDynamicPassword(_captchaText)
        End If
    End Sub

    Private Sub PngButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PngButton1.MouseClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on a worker thread: it stores the test result, then writes the server time through
    ''' ByRef into AppContext.CurrentTime, ignoring whether that read succeeded.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        _connected = _connectionManager.TestConnection()
        ReadServerTime(aj.AppContext.CurrentTime, _connectionManager.GetMySqlConnection())
    End Sub

    ''' <summary>
    ''' On success the inputs are revealed and the form is marked ready. On failure the user can
    ''' retry, which reruns this worker; any other answer ends the process.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        _connectionManager.CheckConnectionState()
        If _connected Then
            ShowLoginControls()
            Me.Focus()
            IsReady = True
            Me.TopMost = True
        Else
            Me.Focus()
            Dim retryDialog As New ExitConfirmation.ConfirmationDialog(Localization.StringTable.GetString(14960), Localization.StringTable.GetString(13930))
            If retryDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                BackgroundWorker1.WorkerReportsProgress = True
                BackgroundWorker1.WorkerSupportsCancellation = True
                If Not BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
            Else
                End
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ' Integrity check: a hash that differs from _expectedFileHash hides the form, shows a
        ' warning and ends the process before any database work.
        If App.Hashing.FileHasher.ComputeFileHash(Application.StartupPath & Localization.StringTable.GetString(14984)) <> _expectedFileHash Then
            Me.Hide()
            Dim warningForm As New App.TitleBar.BorderlessForm(Localization.StringTable.GetString(15018), Localization.StringTable.GetString(6344))
            warningForm.StartPosition = FormStartPosition.CenterScreen
            warningForm.ShowDialog()
            End
        End If

        Try
            _machineIdPointer = HearID32()
        Catch ex As Exception
        End Try
        Dim machineText As String = Marshal.PtrToStringAnsi(_machineIdPointer)
        If machineText Is Nothing Then
            machineText = ""
        End If
        ' Takes the first '|'-separated part that is exactly 17 characters long and differs from
        ' one string-table value; for "x|<17 chars>|<17 chars>" the second part wins.
        Dim parts() As String = machineText.Split("|"c)
        For index As Integer = 0 To parts.Length - 1
            If parts(index) <> "" And Len(parts(index)) = 17 And parts(index) <> Localization.StringTable.GetString(15044) Then
                aj.AppContext.MachineId = parts(index)
                Exit For
            End If
        Next

        ' A found id is stored as CombineValues of itself with itself, the same form that
        ' StoreValue receives below, so MachineId has one format on either path.
        If aj.AppContext.MachineId <> "" Then
            aj.AppContext.MachineId = aj.AppContext.CombineValues(aj.AppContext.MachineId, aj.AppContext.MachineId)
        Else
            aj.AppContext.MachineId = aj.AppContext.ReadStoredValue()
            If aj.AppContext.MachineId.Trim() = "" Then
                ' With no hardware id and nothing stored, a random nine-digit number is made
                ' (100000000 to 999999998, since Next excludes its upper bound), stored in
                ' combined form and read back; if the read-back is still empty the process ends.
                Dim rnd As New Random()
                Dim randomId As Integer = rnd.Next(100000000, 999999999)
                aj.AppContext.MachineId = randomId.ToString()
                aj.AppContext.StoreValue(aj.AppContext.CombineValues(aj.AppContext.MachineId, aj.AppContext.MachineId))
                aj.AppContext.MachineId = aj.AppContext.ReadStoredValue()
                If aj.AppContext.MachineId.Trim() = "" Then
                    Me.Hide()
                    Dim errorForm As New App.TitleBar.BorderlessForm(Localization.StringTable.GetString(15082), Localization.StringTable.GetString(6344))
                    errorForm.StartPosition = FormStartPosition.CenterScreen
                    errorForm.ShowDialog()
                    End
                End If
            End If
        End If

        ' Only now does the connection test start, so MachineId is settled before any login runs.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub MyTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox1.KeyPress
        ' Enter in the password box moves to the captcha box; setting Handled stops the key from
        ' reaching the text box.
        If (e.KeyChar = ChrW(13)) Then
            '执行回车执行的事情
            e.Handled = True
            Me.MyTextBox2.Focus()
        End If
    End Sub

    Private Sub MyTextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox2.KeyPress
        ' Enter in the captcha box submits, just like clicking the button.
        If (e.KeyChar = ChrW(13)) Then
            e.Handled = True
            Button_dl()
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim aboutDialog As New BillingDialogs.AboutForm
        aboutDialog.TopMost = True
        aboutDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs a query from the string table and writes the first column of the first row into
    ''' serverTime. It returns False when there is no row or an exception occurs, and serverTime
    ''' then keeps its value.
    ''' </summary>
    Private Function ReadServerTime(ByRef serverTime As DateTime, ByVal connection As MySqlConnection) As Boolean
        Dim result As Boolean
        Try
            Dim sql As String = Localization.StringTable.GetString(6164)
            Dim command As New MySqlCommand(sql, connection)
            Dim reader As MySqlDataReader = command.ExecuteReader()
            If reader.Read() Then
                serverTime = reader.GetDateTime(0)
                reader.Close()
                result = True
            Else
                result = False
            End If
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim inputs() As String = CType(e.Argument, String())
        ' The trimmed, normalized credentials go into the shared UserConnectionArgs, and the
        ' completion handler reuses them.
        aj.AppContext.UserConnectionArgs.SetCredentials(aj.AppContext.NormalizeText(inputs(0).Trim()), aj.AppContext.NormalizeText(inputs(1).Trim()))
        Dim Ams As DataAccess2.ConnectionManager = New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.UserLogin)
        Ams.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
        ' A connection opened with the user's own credentials is the first test of the login; the
        ' server time is refreshed on that connection for the machine-binding check.
        If Ams.TestConnection() Then
            _loginConnected = True
            ReadServerTime(aj.AppContext.CurrentTime, Ams.GetMySqlConnection())
        Else
            _loginConnected = False
        End If
        Ams.CheckConnectionState()
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If _loginConnected Then
            ' A second connection with the same arguments is opened on the UI thread for the
            ' account lookups.
            Dim Ams As DataAccess2.ConnectionManager = New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.UserLogin)
            Ams.MySqlClient.BuildConnectionString(aj.AppContext.UserConnectionArgs)
            If Ams.TestConnection() Then
                ' AccountName and PasswordHash are each the normalized input combined with itself,
                ' so the stored password is compared in that combined form. AccountHash is the
                ' string hash with one string-table substring removed.
                aj.AppContext.AccountName = aj.AppContext.CombineValues(aj.AppContext.NormalizeText(ImagedComboBox1.Text.Trim()), aj.AppContext.NormalizeText(ImagedComboBox1.Text.Trim()))
                aj.AppContext.PasswordHash = aj.AppContext.CombineValues(aj.AppContext.NormalizeText(MyTextBox1.Text.Trim()), aj.AppContext.NormalizeText(MyTextBox1.Text.Trim()))
                aj.AppContext.AccountHash = App.Hashing.FileHasher.ComputeStringHash(aj.AppContext.NormalizeText(ImagedComboBox1.Text.Trim())).Replace(Localization.StringTable.GetString(15102), "")
                aj.AppContext.AccountInput = aj.AppContext.NormalizeText(ImagedComboBox1.Text.Trim())

                Dim record As Licensing.LicenseRecord = New Licensing.LicenseRecord()
                record = AccountData.AccountDataAccess.ReadAccountWhere(aj.AppContext.AccountName, Ams.GetMySqlConnection())
                ' An empty contact field in the record falls back to a setting.
                If record.YouXiang.Trim() <> "" Then
                    aj.AppContext.ContactAddress = record.YouXiang.Trim()
                Else
                    aj.AppContext.ContactAddress = My.Settings.ServiceSK
                End If

                ' Requires a non-empty account name in the record and a stored password equal to
                ' PasswordHash.
                If record.ZhangHao <> "" And record.Password = aj.AppContext.PasswordHash Then
                    Dim profile As App.Profiles.AccountProfile = New App.Profiles.AccountProfile()
                    profile = az.LicenseService.FetchRecord(aj.AppContext.AccountName, Ams.GetMySqlConnection())
                    ' When the profile is bound to another machine, login is refused while the
                    ' server time is within 30 seconds of the stored date. For example, with a
                    ' stored 10:00:00, a server time of 10:00:20 is refused and 10:00:31 is
                    ' allowed.
                    If Not (profile.DianNaoShiBieMa = aj.AppContext.MachineId Or profile.DianNaoShiBieMa = "") Then
                        Dim lastLoginTime As DateTime = CDate(Format(Convert.ToDateTime(profile.DianNaoRiQi), Localization.StringTable.GetString(6240)))
                        If DateTime.Compare(lastLoginTime.AddSeconds(30), aj.AppContext.CurrentTime) >= 0 Then
                            ShowPopup(Localization.StringTable.GetString(15108))
                            _captchaText = CreateValidateCode(4)
                            GetDynamicPassword(_captchaText)
                            CrystalButton1.Enabled = True
                            Ams.CheckConnectionState()
                            Return
                        End If
                    End If

                    ' An existing record is validated against this machine and time; otherwise a
                    ' new profile binding the account to this machine with the current time is
                    ' saved.
                    If az.LicenseService.VerifyAccount(aj.AppContext.AccountName, Ams.GetMySqlConnection()) Then
                        az.LicenseService.ValidateLicense(aj.AppContext.AccountName, aj.AppContext.MachineId, aj.AppContext.CurrentTime, Ams.GetMySqlConnection())
                    Else
                        Dim newProfile As New App.Profiles.AccountProfile()
                        newProfile.ZhangHao = aj.AppContext.AccountName
                        newProfile.DianNaoShiBieMa = aj.AppContext.MachineId
                        newProfile.DianNaoRiQi = Format(aj.AppContext.CurrentTime, Localization.StringTable.GetString(6240))
                        az.LicenseService.SaveRecord(newProfile, Ams.GetMySqlConnection())
                    End If
                    Ams.CheckConnectionState()
                    ' The main form is shown before this form closes.
                    Global.App.Forms3.MainForm.Show()
                    Me.Close()
                Else
                    ShowPopup(Localization.StringTable.GetString(15126))
                    _captchaText = CreateValidateCode(4)
                    GetDynamicPassword(_captchaText)
                    CrystalButton1.Enabled = True
                End If
            Else
                ' Every failure path shows the same message, replaces the captcha and enables the
                ' button again for another try.
                ShowPopup(Localization.StringTable.GetString(15126))
                _captchaText = CreateValidateCode(4)
                GetDynamicPassword(_captchaText)
                CrystalButton1.Enabled = True
            End If
            Ams.CheckConnectionState()
        Else
            ShowPopup(Localization.StringTable.GetString(15126))
            _captchaText = CreateValidateCode(4)
            GetDynamicPassword(_captchaText)
            CrystalButton1.Enabled = True
        End If
    End Sub

End Class
End Namespace
