Imports System.IO

Namespace Registration
Class RegistrationForm
    ''' <summary>
    ''' Holds the result of the background registration call. DoWork writes it and
    ''' RunWorkerCompleted reads it. It holds either the service reply or the fixed failure text
    ''' that the Catch block stores.
    ''' </summary>
    Private responds As String '返回结果
    ''' <summary>
    ''' Holds the code currently drawn in pictureBox2. It is Shared, so every instance of this form
    ''' reads and overwrites the same value. Each path that rejects a submission generates a new
    ''' code and redraws it, so a code that has been shown cannot be resubmitted after a failure.
    ''' </summary>
    Public Shared _captchaText As String = "" '设置全局变量，用于记录生成的验证吗
    Private registerMobile As String '记录注册的手机号码
    Private registerDate As String
    Private _ownerForm As Form

    Public Sub New(ByVal ownerForm As Form, ByVal mobile As String, ByVal regDate As String)
        InitializeComponent()
        ' The owner form is kept so Load can hide it. The mobile number prefills the first box,
        ' and the date is passed unchanged into the service call.
        _ownerForm = ownerForm
        registerMobile = mobile
        registerDate = regDate
    End Sub

    ''' <summary>
    ''' Draws the first code, then shows this form before hiding the owner, so one of the two
    ''' windows is always on screen.
    ''' </summary>
    Private Sub RegistrationForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormBorderStyle = FormBorderStyle.FixedSingle

        '生成验证码变量赋值到全局变量
        _captchaText = CreateRandomCode(4)
        TxCanvas(_captchaText)
        Me.Show()
        _ownerForm.Hide()
        MyTextBox1.Text = registerMobile
    End Sub

    ''' <summary>
    ''' Runs a chain of checks in order: validator1, then the code match, then the database
    ''' connection, then the per-machine limit, then the duplicate-number check. Only when all of
    ''' them pass does the background worker start.
    ''' </summary>
    Private Sub CommandLink1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandLink1.Click
        Dim valid As Boolean = validator1.Validate()
        If valid Then
            ' Trims and lowercases the typed entry before comparing it with the stored code. For
            ' example, " 4725 " matches "4725".
            Dim find As Boolean = _captchaText.ToLower() = MyTextBox5.Text.Trim().ToLower() '获取判断结果
            If find Then
                Dim conn As New DataAccess2.ConnectionManager(fv.JobCatalog.JobMode.Register)
                conn.MySqlClient.BuildConnectionString(aj.AppContext.DefaultConnectionArgs)
                Dim connected As Boolean = conn.TestConnection()
                If connected Then
                    Dim count As Long = 0
                    ' Counts the registrations already stored for this machine id. A count of 2
                    ' lets the submission through, while 3 or more stops it here.
                    count = bd.ValueComparer.CountRegistrations(aj.AppContext.MachineId, conn.GetMySqlConnection())
                    Dim limitReached As Boolean = count >= 3
                    If limitReached Then
                        Dim limitForm As New App.TitleBar.BorderlessForm("", "")
                        limitForm.TopMost = True
                        limitForm.ShowDialog()
                        _captchaText = CreateRandomCode(4)
                        TxCanvas(_captchaText)
                        conn.CheckConnectionState()
                        Exit Sub
                    End If

                    ' The mobile text is combined with itself before the lookup, so this check
                    ' matches the same combined value that DoWork sends to the service.
                    Dim exists As Boolean = bd.ValueComparer.IsRegistered(aj.AppContext.CombineValues(MyTextBox1.Text.Trim(), MyTextBox1.Text.Trim()), conn.GetMySqlConnection())
                    If exists Then
                        Dim existsForm As New App.TitleBar.BorderlessForm("", "")
                        existsForm.TopMost = True
                        existsForm.ShowDialog()
                        _captchaText = CreateRandomCode(4)
                        TxCanvas(_captchaText)
                        conn.CheckConnectionState()
                        Exit Sub
                    End If

                    BackgroundWorker1.WorkerReportsProgress = True
                    BackgroundWorker1.WorkerSupportsCancellation = True
                    ' RunWorkerAsync must not be called while the worker is busy. This guard means
                    ' a repeated click starts no second job.
                    Dim idle As Boolean = Not BackgroundWorker1.IsBusy
                    If idle Then
                        LoadingCircle1.Visible = True
                        LoadingCircle1.Active = True
                        ' The button and the input boxes stay disabled until RunWorkerCompleted
                        ' turns them back on.
                        CommandLink1.Enabled = False
                        MyTextBox3.Enabled = False
                        MyTextBox4.Enabled = False
                        MyTextBox5.Enabled = False
                        CommandLink1.Description = ""
                        BackgroundWorker1.RunWorkerAsync()
                    End If
                Else
                    Dim errorForm As New App.TitleBar.BorderlessForm("", "")
                    errorForm.TopMost = True
                    errorForm.ShowDialog()
                    _captchaText = CreateRandomCode(4)
                    TxCanvas(_captchaText)
                End If
                conn.CheckConnectionState()
            Else
                '不相同
                Dim obj As New App.TitleBar.BorderlessForm("校验码错误！", "")
                obj.TopMost = True
                obj.ShowDialog()
                _captchaText = CreateRandomCode(4)
                TxCanvas(_captchaText)
            End If
        End If
    End Sub

    '生成随机数
    Private Function CreateRandomCode(ByVal codeCount As Integer) As String

        ' Builds an array of the ten digit strings, indexed 0 to 9. The loop always runs four
        ' times, whatever count the caller passes.
        Dim allChar As String = "0,1,2,3,4,5,6,7,8,9"
        Dim allCharArray As String() = allChar.Split(","c)
        Dim randomCode As String = ""
        Dim temp As Integer = -1

        Dim rand As Random = New Random()
        Dim i As Integer = 0
        Do While i < 4
            ' After the first pass, each draw uses a new Random seeded from the current tick
            ' count. The modulo keeps that count within Integer range.
            If temp <> -1 Then
                Dim time As Date = DateTime.Now
                Dim Ticks As Integer = CInt(time.Ticks Mod Integer.MaxValue)
                rand = New Random(Ticks)
            End If
            ' rand.Next(9) returns 0 to 8, and adding 1 gives indexes 1 to 9. So the digit 0 never
            ' appears in a code.
            Dim t As Integer = rand.Next(allCharArray.Length - 1) + 1
            ' Rejects a digit that equals the one just drawn. Example: with "5" built and i = 1, a
            ' second 5 makes i = 0 and trims the string to "". Appending 5 then restores "5" with
            ' i = 1, so the loop draws again. As a result, adjacent digits always differ.
            If temp = t Then
                i = i - 1
                randomCode = Strings.Left(randomCode, i)
            End If
            temp = t
            randomCode = String.Concat(randomCode, allCharArray(t))
            i = i + 1
        Loop

        Return randomCode
    End Function


    '创建位图、颜色、字体，填充文字，画随机数字图片
    Private Sub TxCanvas(ByVal codeText As String)

        ' Each character gets 14 pixels of width, so a four-digit code makes a 56 by 21 bitmap.
        Dim bWidth As Integer = codeText.Length * 14

        '1.创建位图[参数1：位图宽，参数2：位图高]
        Dim codeImage As New Bitmap(bWidth, 21)

        '创建画布
        Dim g As Graphics = Graphics.FromImage(codeImage)

        '设置字体样式，和大小
        Dim codeFont As New Font("黑体", 10)
        Dim textBrush As Brush = New SolidBrush(Color.Black)
        Dim digitBrush As Brush = New SolidBrush(Color.FromArgb(166, 8, 8))

        '设置背景颜色[参数1:十六进制颜色]
        g.Clear(ColorTranslator.FromHtml("#FFFFBE"))

        '循环得到每一个验证码，然后画入图片Bitmap中
        Dim textChars As Char() = codeText.ToCharArray()
        For didx As Integer = 0 To textChars.Length - 1
            If textChars(didx) >= "0"c AndAlso textChars(didx) <= "9"c Then
                ' Characters are placed 12 pixels apart, starting at x = 3. Four digits land at x
                ' = 3, 15, 27 and 39. Digits are drawn with the dark red brush and any other
                ' character in black.
                g.DrawString(textChars(didx).ToString(), codeFont, digitBrush, 3 + didx * 12, 3)
            Else
                g.DrawString(textChars(didx).ToString(), codeFont, textBrush, 3 + didx * 12, 3)
            End If
        Next
        '创建流对象
        Dim ms As New MemoryStream()
        codeImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
        ms.Dispose()
        g.Dispose()
        codeFont.Dispose()
        textBrush.Dispose()
        digitBrush.Dispose()
        ' The previous image is disposed only after the new one is assigned, so the picture box
        ' never points at a disposed bitmap.
        Dim oldImage As Image = pictureBox2.Image
        pictureBox2.Image = codeImage '图片放入控件
        If oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub


    '刷新验证码
    Private Sub pictureBox2_Click(sender As Object, e As EventArgs) Handles pictureBox2.Click
        ' Clicking the image replaces the shared code and redraws it.
        _captchaText = CreateRandomCode(4)
        TxCanvas(_captchaText)
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim resultText As String
        Try
            ' The mobile number is hashed and its dashes removed. The result becomes part of the
            ' single concatenated string passed to the service.
            Dim MobileText As String = App.Hashing.FileHasher.ComputeStringHash(Me.MyTextBox1.Text)
            MobileText = MobileText.Replace("-", "")
            resultText = Servicephp.BSService.Module1.ws.add(Me.MyTextBox1.Text & "" & MobileText & "" & aj.AppContext.CombineValues(Me.MyTextBox1.Text, Me.MyTextBox1.Text) & "" & registerDate & "" & Me.MyTextBox3.Text.Trim() & "" & aj.AppContext.CombineValues(Me.MyTextBox3.Text, Me.MyTextBox3.Text) & "" & aj.AppContext.MachineId & "" & aj.AppContext.CombineValues(Me.MyTextBox1.Text, ""), "")
            responds = resultText
        Catch ex As Exception
            ' Any exception is reduced to the failure text, which RunWorkerCompleted compares
            ' against to detect failure.
            responds = "再获取一个试试"
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables the controls first. If the result is the failure text, it shows that text and
    ''' closes the form. Any other reply is shown, followed by a fresh code; only "ok" then closes
    ''' the form, and any other reply leaves it open for another attempt.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        LoadingCircle1.Visible = False
        LoadingCircle1.Active = False
        CommandLink1.Enabled = True
        MyTextBox3.Enabled = True
        MyTextBox4.Enabled = True
        MyTextBox5.Enabled = True
        CommandLink1.Description = "更改"
        Dim failed As Boolean = responds = "再获取一个试试"
        If failed Then
            Dim errorForm As New App.TitleBar.BorderlessForm("再获取一个试试", "")
            errorForm.TopMost = True
            errorForm.ShowDialog()
            Me.Close()
        Else
            Dim obj As New App.TitleBar.BorderlessForm(responds, "")
            obj.TopMost = True
            obj.ShowDialog()
            _captchaText = CreateRandomCode(4)
            TxCanvas(_captchaText)
            Dim ResultResponse As Boolean = responds = "ok"
            If ResultResponse Then
                Me.Close()
            End If
        End If
    End Sub

End Class
End Namespace
