' Runs a registration dialog that is guarded by a four-character image captcha. On load, on a
' click on the picture, and after every outcome of the submit button, a new code is stored in the
' shared CaptchaText and redrawn, so each code serves for at most one submission attempt. On
' submit, the form validates its fields and compares the captcha. It then sends the joined field
' values to ws.add and shows the reply in a BorderlessForm. On the expected reply it stores the
' credentials and closes.
Imports System.IO
Imports System.Drawing.Imaging

Namespace Validation
Partial Friend Class RegistrationForm
    ''' <summary>
    ''' Holds the code currently drawn in pictureBox2. It is shared by all instances, replaced
    ''' before each redraw and read back as a string when the input is checked.
    ''' </summary>
    Public Shared CaptchaText As Object = ""

    Private Sub RegistrationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle '固定窗体大小
        CaptchaText = CreateCaptcha(4)
        DrawCaptcha(CStr(CaptchaText))
    End Sub

    Private Function CreateCaptcha(ByVal length As Integer) As String
        Dim charList As String
        Dim chars() As String
        Dim code As String
        Dim lastIndex As Integer
        Dim random As System.Random
        Dim count As Integer
        Dim index As Integer
        Dim seed As Integer
        Dim time_now As DateTime
        charList = ",1,k,9,6,5,4,j,e,s,a,h,t,m,y,z,x,n,q,u,r,c,v,f,w,p,o,2,3,8,7"
        chars = charList.Split(","c)
        code = ""
        lastIndex = -1
        random = New System.Random
        count = 0
        ' The loop stops at four characters. A pick equal to the previous index steps count back
        ' and drops the last character before appending that same character again, so the code and
        ' count are unchanged. For example, "k" followed by another k stays "k" with count 1, so
        ' no two adjacent characters are equal.
        Do While count < 4
            ' From the second pick on, a fresh Random is seeded from the clock. Picks that fall in
            ' the same tick get the same seed and therefore the same index, which the repeat
            ' branch absorbs until the clock moves on.
            If lastIndex <> -1 Then
                time_now = DateTime.Now
                ' Mod 2147483647 keeps the tick count within Integer range for CInt.
                seed = CInt(time_now.Ticks Mod 2147483647)
                random = New System.Random(seed)
            End If
            ' Split on the leading comma makes chars(0) empty, so indices start at 1.
            ' Next(chars.Length - 1)+1 gives 1 to 30.
            index = random.Next(chars.Length - 1) + 1
            If lastIndex = index Then
                count = count - 1
                code = Strings.Left(code, count)
            End If
            lastIndex = index
            code = code & chars(index)
            count = count + 1
        Loop
        CreateCaptcha = code
    End Function

    Private Sub DrawCaptcha(ByVal code As String)
        Dim imageWidth As Integer
        Dim bmp As System.Drawing.Bitmap
        Dim graph As System.Drawing.Graphics
        Dim captchaFont As System.Drawing.Font
        Dim blackBrush As System.Drawing.Brush
        Dim redBrush As System.Drawing.Brush
        Dim chars() As Char
        Dim ms As System.IO.MemoryStream
        Dim lastIndex, i As Integer
        Dim oldImage As System.Drawing.Image
        ' The bitmap is 14 pixels wide per character and 21 high. A four-character code gives 56
        ' by 21, with glyphs drawn at x = 3, 15, 27 and 39.
        imageWidth = code.Length * 14
        bmp = New Bitmap(imageWidth, 21)
        graph = Graphics.FromImage(bmp)
        captchaFont = New System.Drawing.Font("Arial", 10)
        blackBrush = New System.Drawing.SolidBrush(Color.Black)
        redBrush = New System.Drawing.SolidBrush(Color.FromArgb(166, 8, 8))
        graph.Clear(System.Drawing.ColorTranslator.FromHtml("#ffffff"))
        chars = code.ToCharArray
        lastIndex = chars.Length - 1
        For i = 0 To lastIndex
            ' Digits are drawn in dark red and every other character in black.
            If chars(i) >= "0"c AndAlso chars(i) <= "9"c Then
                graph.DrawString(chars(i).ToString, captchaFont, redBrush, 3 + i * 12, 3.0!)
            Else
                graph.DrawString(chars(i).ToString, captchaFont, blackBrush, 3 + i * 12, 3.0!)
            End If
        Next
        graph.Dispose()
        captchaFont.Dispose()
        blackBrush.Dispose()
        redBrush.Dispose()
        ms = New System.IO.MemoryStream
        bmp.Save(ms, ImageFormat.Jpeg)
        ms.Dispose()
        ' The previous image is disposed only after pictureBox2 holds the new one, so the box
        ' never shows a disposed bitmap.
        oldImage = pictureBox2.Image
        pictureBox2.Image = bmp
        If oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub

    Private Sub pictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictureBox2.Click
        CaptchaText = CreateCaptcha(4)
        DrawCaptcha(CStr(CaptchaText))
    End Sub

    Private Sub CommandLink1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandLink1.Click
        Dim strReg As String
        Dim resultForm As App.TitleBar.BorderlessForm
        Dim captchaForm As App.TitleBar.BorderlessForm
        Dim invalidForm As App.TitleBar.BorderlessForm
        If validator1.Validate() Then
            ' The comparison ignores case and any spaces around the typed text.
            If CStr(CaptchaText).ToLower = MyTextBox5.Text.Trim.ToLower Then
                strReg = ""
                Try
                    ' Any exception from the call becomes the acbo(51084) text, so the dialog
                    ' below still has a message to show.
                    strReg = Servicephp.BSService.Module1.ws.add(aj.AppContext.AccountInput & Localization.StringTable.acbo(21230) & aj.AppContext.fqj & Localization.StringTable.acbo(21230) & MyTextBox1.Text.Trim & Localization.StringTable.acbo(21230) & MyTextBox3.Text.Trim & Localization.StringTable.acbo(21230) & aj.AppContext.CombineValues(MyTextBox1.Text.Trim, MyTextBox1.Text.Trim) & Localization.StringTable.acbo(21230) & aj.AppContext.CombineValues(MyTextBox3.Text.Trim, MyTextBox3.Text.Trim) & Localization.StringTable.acbo(51034) & aj.AppContext.fql, Localization.StringTable.acbo(51056))
                Catch myerror As Exception
                    strReg = Localization.StringTable.acbo(51084)
                End Try
                resultForm = New App.TitleBar.BorderlessForm(strReg, Localization.StringTable.acbo(6344))
                resultForm.ShowDialog()
                ' Only this exact reply counts as success. Credentials are then stored from the
                ' normalized account and MyTextBox3 text, and the form closes.
                If strReg = Localization.StringTable.acbo(51096) Then
                    aj.AppContext.UserConnectionArgs.SetCredentials(aj.AppContext.NormalizeText(aj.AppContext.AccountInput), aj.AppContext.NormalizeText(MyTextBox3.Text.Trim))
                    Me.Close()
                End If
                CaptchaText = CreateCaptcha(4)
                DrawCaptcha(CStr(CaptchaText))
            Else
                captchaForm = New App.TitleBar.BorderlessForm(Localization.StringTable.acbo(51108), Localization.StringTable.acbo(6344))
                captchaForm.ShowDialog()
                CaptchaText = CreateCaptcha(4)
                DrawCaptcha(CStr(CaptchaText))
            End If
        Else
            ' A failed field validation skips both the captcha check and the service call.
            invalidForm = New App.TitleBar.BorderlessForm(Localization.StringTable.acbo(51122), Localization.StringTable.acbo(6344))
            invalidForm.ShowDialog()
            CaptchaText = CreateCaptcha(4)
            DrawCaptcha(CStr(CaptchaText))
        End If
    End Sub

End Class
End Namespace
