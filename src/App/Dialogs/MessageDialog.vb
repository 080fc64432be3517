' Shows a borderless, custom-painted modal message box that takes the same arguments as
' MessageBox.Show and returns a DialogResult. On each call, ShowMessageBoxCore gets a fresh form
' through the private constructor and measures the title and message to size it. It then builds
' the header label, icon box and message label, adds them, and places the buttons for the
' requested set. All state is kept in Shared fields, so only one dialog's state exists at a time.
' A button's Click handler writes the answer into PressedResult and disposes the form, which ends
' ShowDialog, and the core then returns that field.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace App.Dialogs
''' <summary>
''' Every member is Shared, so callers use only the Show overloads. The private constructor exists
''' only to create a fresh form for each call.
''' </summary>
Friend Class MessageDialog 'MsgBox
#Region "PROPERTY CREATED WITH CLASS EXPLORE"
    ''' <summary>
    ''' Set on each call, but only the constructor's side effect of creating WinMsg is relied on.
    ''' </summary>
    Private Shared Instance As MessageDialog
    ''' <summary>
    ''' Because these are Shared WithEvents fields, assigning a new Button to one detaches the
    ''' Handles handlers below from the previous button and attaches them to the new one.
    ''' </summary>
    Private Shared WithEvents CmdOk As Button
    Private Shared WithEvents CmdYes As Button
    Private Shared WithEvents CmdNo As Button
    Private Shared WithEvents CmdCancel As Button
    Private Shared WithEvents CmdAbort As Button
    Private Shared WithEvents CmdRetry As Button
    Private Shared WithEvents CmdIgnore As Button
    ''' <summary>
    ''' Created by the constructor. It is disposed and set to Nothing either by Button_Click or
    ''' after ShowDialog returns.
    ''' </summary>
    Private Shared WithEvents WinMsg As Form
    Private Shared WithEvents LblHeader As Label
    Private Shared WithEvents WinMessage As Label
#End Region
    Private Shared IconBox As PictureBox
    ''' <summary>
    ''' Wrapping width for text measurement: 80 percent of the primary working area, computed once
    ''' when the class is first used. For example, a working area 1920 pixels wide gives 1536.
    ''' </summary>
    Private Shared MaxWidth As Integer = CInt(SystemInformation.WorkingArea.Width * 0.8)
    Private Shared FormWidth As Integer = 0
    Private Shared FormHeight As Integer = 0
    Private Shared TitleWidth As Integer = 0
    Private Shared MessageWidth As Integer = 0
    Private Shared MessageHeight As Integer = 0
    Private Shared ExtraHeight As Integer = 0
    ''' <summary>
    ''' Both fonts are built once at 9 points from string table entries and are shared by every
    ''' dialog.
    ''' </summary>
    Private Shared MessageFont As Font = New Font(Localization.StringTable.acbo(10920), 9.0!, FontStyle.Regular)
    Private Shared ButtonFont As Font = New Font(Localization.StringTable.acbo(10940), 9.0!, FontStyle.Regular)
    ''' <summary>
    ''' Cursor position inside the header at mouse-down, read by the drag handler.
    ''' </summary>
    Private Shared MouseOffset As Point
    Private Shared TitleSize As Size
    Private Shared MessageSize As Size
    Private Shared LastButtons As MessageBoxButtons
    Private Shared LastDefaultButton As MessageBoxDefaultButton
    ''' <summary>
    ''' Result keeps the last value returned by Show. PressedResult is what the click handler writes
    ''' and the core returns.
    ''' </summary>
    Private Shared Result As DialogResult
    Private Shared PressedResult As DialogResult
    Private Shared MessageText As String = String.Empty
    Private Shared TitleText As String = String.Empty

    ''' <summary>
    ''' The core calls this before measuring, because MeasureDialogBounds needs WinMsg to exist for
    ''' CreateGraphics.
    ''' </summary>
    Private Sub New()
        WinMsg = New Form()
    End Sub

    ''' <summary>
    ''' Applies FormWidth and FormHeight, so the size calculation in the core must run first. With
    ''' no border or control box, the header label stands in for a title bar.
    ''' </summary>
    Private Shared Sub ShowOverlay()
        With WinMsg
            .Text = String.Empty
            .Size = New Size(FormWidth, FormHeight)
            .StartPosition = FormStartPosition.CenterParent
            .FormBorderStyle = FormBorderStyle.None
            .ShowInTaskbar = False
            .ShowIcon = False
            .ControlBox = False
            .Opacity = 0.9
            .Font = MessageFont
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Docked to the top at 24 pixels high. Its Text stays empty because LblHeader_Paint draws
    ''' TitleText itself, and it also serves as the drag handle.
    ''' </summary>
    Private Shared Sub ShowHeaderLabel()
        'Title MsgBox
        LblHeader = New Label()
        With LblHeader
            .Text = String.Empty
            .AutoSize = False
            .Dock = DockStyle.Top
            .BackColor = Color.Transparent
            .TextAlign = ContentAlignment.MiddleLeft
            .Height = 24
            .Font = MessageFont
            .SendToBack()
            .Visible = True
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Fixed at 35x35 at (8,32), just below the 24-pixel header and left of the message label,
    ''' which starts at x=48.
    ''' </summary>
    Private Shared Sub ShowIconBox()
        'Picture
        IconBox = New PictureBox()
        With IconBox
            .Size = New Size(35, 35)
            .Location = New Point(8, 32)
            .BackColor = Color.Transparent
            .BorderStyle = BorderStyle.None
            .SendToBack()
            .Visible = True
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' MeasureDialogBounds already added 100 to the width, so the label is 70 pixels wider than the
    ''' measured text. For example, text measured at 200 gives MessageWidth 300 and a label 270 wide
    ''' at x=48.
    ''' </summary>
    Private Shared Sub ShowMessageLabel()
        WinMessage = New Label()
        With WinMessage
            .Text = String.Empty
            .Size = New Size(MessageWidth - 30, MessageHeight)
            .Location = New Point(48, 32)
            .AutoSize = False
            .Font = MessageFont
            .TextAlign = ContentAlignment.TopLeft
            .BackColor = Color.Transparent
            .SendToBack()
            .Visible = True
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Must follow the three builders, since each call creates new controls and only these new ones
    ''' are added to the new form.
    ''' </summary>
    Private Shared Sub ShowContentForm()
        With WinMsg
            .Controls.Add(LblHeader)
            .Controls.Add(IconBox)
            .Controls.Add(WinMessage)
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Styles the button flat and borderless with ButtonFont, then adds it to the current form.
    ''' </summary>
    Private Shared Sub ShowButtonAt(ByVal btn As Button, ByVal btnText As String, ByVal theSize As Size, ByVal thePoint As Point)
        With btn
            .BringToFront()
            .Size = theSize
            .Text = btnText
            .BackColor = Color.Transparent
            .FlatAppearance.BorderSize = 0
            .Location = thePoint
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = ButtonFont
            .FlatStyle = FlatStyle.Flat
            .Visible = True
            .Refresh()
        End With

        WinMsg.Controls.Add(btn)
    End Sub

    ''' <summary>
    ''' Wraps the text at maxWidth using a temporary Graphics from WinMsg, then pads the width by
    ''' 100 and leaves the height as measured. Convert.ToInt16 rounds each float and throws
    ''' OverflowException past 32767. For example, 200.4 by 29.6 becomes 300 by 30.
    ''' </summary>
    Private Shared Function MeasureDialogBounds(ByVal strText As String, ByVal maxWidth As Integer, ByVal theFont As Font) As Size
        Dim WinMsgPane As Graphics = WinMsg.CreateGraphics()
        Dim WinMsgHD As SizeF = WinMsgPane.MeasureString(strText, theFont, maxWidth)
        WinMsgPane.Dispose()

        Return New Size(Convert.ToInt16(WinMsgHD.Width + 100), Convert.ToInt16(WinMsgHD.Height))
    End Function

    ''' <summary>
    ''' Buttons are 56x24, with their tops 65 pixels above the form's bottom, and are centred on
    ''' FormWidth/2. One button sits at centre-36. Two sit at centre-56 and centre. Three sit at
    ''' centre-84, -28 and +28, so neighbours touch. For example, a 360 by 150 form puts tops at 85
    ''' and three buttons at x 96, 152 and 208. A value not listed creates no buttons.
    ''' </summary>
    Private Shared Sub ArrangeButtons(ByVal Value As MessageBoxButtons)
        Dim ME_BUTTON_SIZE As Size
        Dim pos_top_button As Integer

        'kích thước của các nút
        ME_BUTTON_SIZE = New Size(56, 24)
        pos_top_button = FormHeight - 65

        Select Case Value
            Case MessageBoxButtons.OK
                CmdOk = New Button()
                ShowButtonAt(CmdOk, Localization.StringTable.acbo(11008), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 36), pos_top_button))
            Case MessageBoxButtons.OKCancel
                CmdOk = New Button()
                ShowButtonAt(CmdOk, Localization.StringTable.acbo(11008), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 56), pos_top_button))
                CmdCancel = New Button()
                ShowButtonAt(CmdCancel, Localization.StringTable.acbo(11018), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2), pos_top_button))
            Case MessageBoxButtons.AbortRetryIgnore
                CmdAbort = New Button()
                ShowButtonAt(CmdAbort, Localization.StringTable.acbo(10958), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 84), pos_top_button))
                CmdRetry = New Button()
                ShowButtonAt(CmdRetry, Localization.StringTable.acbo(10974), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 28), pos_top_button))
                CmdIgnore = New Button()
                ShowButtonAt(CmdIgnore, Localization.StringTable.acbo(10990), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 + 28), pos_top_button))
            Case MessageBoxButtons.YesNoCancel
                CmdYes = New Button()
                ShowButtonAt(CmdYes, Localization.StringTable.acbo(11036), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 84), pos_top_button))
                CmdNo = New Button()
                ShowButtonAt(CmdNo, Localization.StringTable.acbo(11048), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 28), pos_top_button))
                CmdCancel = New Button()
                ShowButtonAt(CmdCancel, Localization.StringTable.acbo(11018), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 + 28), pos_top_button))
            Case MessageBoxButtons.YesNo
                CmdYes = New Button()
                ShowButtonAt(CmdYes, Localization.StringTable.acbo(11036), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 56), pos_top_button))
                CmdNo = New Button()
                ShowButtonAt(CmdNo, Localization.StringTable.acbo(11048), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2), pos_top_button))
            Case MessageBoxButtons.RetryCancel
                CmdRetry = New Button()
                ShowButtonAt(CmdRetry, Localization.StringTable.acbo(10974), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2 - 56), pos_top_button))
                CmdCancel = New Button()
                ShowButtonAt(CmdCancel, Localization.StringTable.acbo(11018), ME_BUTTON_SIZE, New Point(CInt(FormWidth / 2), pos_top_button))
        End Select
    End Sub

    Private Shared Function ShowMessageBoxCore(ByVal strMessage As Object, ByVal DialogTitle As Object, ByVal MsgBoxIcon As MessageBoxIcon, ByVal MsgBoxButton As MessageBoxButtons, ByVal MsgBoxDefaultButton As MessageBoxDefaultButton) As DialogResult
        Dim titleBounds As Size

        ' The new instance replaces WinMsg with a new form, which must happen before the
        ' measurements below draw on it.
        Instance = Nothing
        Instance = New MessageDialog()
        ' A dialog closed without a button (Alt+F4) answers Cancel, not the previous call's result.
        PressedResult = DialogResult.Cancel
        MessageText = CStr(strMessage)
        TitleText = CStr(DialogTitle)

        ' Title and message are both measured with MessageFont at the same wrap width, so
        ' TitleWidth includes the 100-pixel padding, and 35 more is added below.
        titleBounds = MeasureDialogBounds(TitleText.Trim(), MaxWidth, MessageFont)
        TitleWidth = titleBounds.Width
        MessageSize = MeasureDialogBounds(MessageText.Trim(), MaxWidth, MessageFont)
        MessageWidth = MessageSize.Width
        MessageHeight = MessageSize.Height

        ' If both texts are empty, the form is 300x135. With only a title, the width is
        ' max(TitleWidth,300) and the height is 135. Otherwise the form is MessageWidth+60 by
        ' MessageHeight+120, floored at 300x135, and widened to TitleWidth when a title exists.
        ' For example, a message measured at 300x30 and a title at 250 (285 after +35) give
        ' max(285,360,300)=360 by max(150,135)=150.
        Dim bothEmpty As Boolean = MessageText.Trim().Length = 0 And TitleText.Trim().Length = 0
        If bothEmpty Then
            FormWidth = 300
            FormHeight = 135
        Else
            TitleWidth = TitleWidth + 35
            Dim titleOnly As Boolean = TitleText.Trim().Length > 0 And MessageText.Trim().Length = 0
            If titleOnly Then
                FormWidth = Math.Max(TitleWidth, 300)
                FormHeight = 135
            Else
                FormWidth = MessageWidth + 60
                FormHeight = MessageHeight + 120
                Dim messageOnly As Boolean = TitleText.Trim().Length = 0 And MessageText.Trim().Length > 0
                If messageOnly Then
                    FormWidth = Math.Max(FormWidth, 300)
                    FormHeight = Math.Max(FormHeight, 135)
                Else
                    Dim hasBoth As Boolean = TitleText.Trim().Length > 0 And MessageText.Trim().Length > 0
                    If hasBoth Then
                        FormWidth = Math.Max(Math.Max(TitleWidth, FormWidth), 300)
                        FormHeight = Math.Max(FormHeight, 135)
                    End If
                End If
            End If
        End If

        ' Order matters: the form is sized first, then the controls are built, with the label size
        ' depending on MessageWidth, then they are added. The message text is set afterwards
        ' because ShowMessageLabel clears it.
        ShowOverlay()
        ShowHeaderLabel()
        ShowIconBox()
        ShowMessageLabel()
        ShowContentForm()
        WinMessage.Text = CStr(strMessage)

        ' Hand and Stop share Error's enum value, Warning shares Exclamation's, and Information
        ' shares Asterisk's, so these cases also cover those names.
        Select Case MsgBoxIcon
            Case MessageBoxIcon.None
                IconBox.Image = Nothing
            Case MessageBoxIcon.Error
                IconBox.Image = SystemIcons.Error.ToBitmap()
            Case MessageBoxIcon.Question
                IconBox.Image = SystemIcons.Question.ToBitmap()
            Case MessageBoxIcon.Exclamation
                IconBox.Image = SystemIcons.Exclamation.ToBitmap()
            Case MessageBoxIcon.Asterisk
                IconBox.Image = SystemIcons.Asterisk.ToBitmap()
        End Select

        ' Runs after the size calculation because the button positions come from FormWidth and
        ' FormHeight.
        ArrangeButtons(MsgBoxButton)

        'Xử lý với nút mặc định
        Select Case MsgBoxButton
            ' For OK, every default choice picks OK. For the two-button sets, Button3 falls back
            ' to the second button. The button chosen here is the one selected as the dialog
            ' opens.
            Case MessageBoxButtons.OK
                Select Case MsgBoxDefaultButton
                    Case MessageBoxDefaultButton.Button1
                        CmdOk.Select()
                        CmdOk.Focus()
                    Case MessageBoxDefaultButton.Button2
                        CmdOk.Select()
                        CmdOk.Focus()
                    Case MessageBoxDefaultButton.Button3
                        CmdOk.Select()
                        CmdOk.Focus()
                End Select
            Case MessageBoxButtons.OKCancel
                Select Case MsgBoxDefaultButton
                    Case MessageBoxDefaultButton.Button1
                        CmdOk.Select()
                        CmdOk.Focus()
                    Case MessageBoxDefaultButton.Button2
                        CmdCancel.Select()
                        CmdCancel.Focus()
                    Case MessageBoxDefaultButton.Button3
                        CmdCancel.Select()
                        CmdCancel.Focus()
                End Select
            Case MessageBoxButtons.AbortRetryIgnore
                Select Case MsgBoxDefaultButton
                    Case MessageBoxDefaultButton.Button1
                        CmdAbort.Select()
                        CmdAbort.Focus()
                    Case MessageBoxDefaultButton.Button2
                        CmdRetry.Select()
                        CmdRetry.Focus()
                    Case MessageBoxDefaultButton.Button3
                        CmdIgnore.Select()
                        CmdIgnore.Focus()
                End Select
            Case MessageBoxButtons.YesNoCancel
                Select Case MsgBoxDefaultButton
                    Case MessageBoxDefaultButton.Button1
                        CmdYes.Select()
                        CmdYes.Focus()
                    Case MessageBoxDefaultButton.Button2
                        CmdNo.Select()
                        CmdNo.Focus()
                    Case MessageBoxDefaultButton.Button3
                        CmdCancel.Select()
                        CmdCancel.Focus()
                End Select
            Case MessageBoxButtons.YesNo
                Select Case MsgBoxDefaultButton
                    Case MessageBoxDefaultButton.Button1
                        CmdYes.Select()
                        CmdYes.Focus()
                    Case MessageBoxDefaultButton.Button2
                        CmdNo.Select()
                        CmdNo.Focus()
                    Case MessageBoxDefaultButton.Button3
                        CmdNo.Select()
                        CmdNo.Focus()
                End Select
            Case MessageBoxButtons.RetryCancel
                Select Case MsgBoxDefaultButton
                    Case MessageBoxDefaultButton.Button1
                        CmdRetry.Select()
                        CmdRetry.Focus()
                    Case MessageBoxDefaultButton.Button2
                        CmdCancel.Select()
                        CmdCancel.Focus()
                    Case MessageBoxDefaultButton.Button3
                        CmdCancel.Select()
                        CmdCancel.Focus()
                End Select
        End Select

        WinMsg.Refresh()
        'Hiển thị MsgBox
        WinMsg.ShowDialog()
        ' ShowDialog blocks until the form closes. Button_Click has already disposed it and set
        ' WinMsg to Nothing, so this check disposes the form only when it closed some other way.
        If WinMsg IsNot Nothing Then
            WinMsg.Dispose()
            WinMsg = Nothing
        End If
        ' Still the Cancel preset unless a button click replaced it.
        Return PressedResult
    End Function

    ''' <summary>
    ''' Overloads fill omitted arguments with an empty title, no icon, an OK button and Button1 as
    ''' default, and each also stores the answer in Result.
    ''' </summary>
    Public Shared Function Show(ByVal strMessage As Object) As DialogResult
        Result = ShowMessageBoxCore(strMessage, String.Empty, MessageBoxIcon.None, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
        Return Result
    End Function

    Public Shared Function Show(ByVal strMessage As Object, ByVal DialogTitle As Object) As DialogResult
        Result = ShowMessageBoxCore(strMessage, DialogTitle, MessageBoxIcon.None, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
        Return Result
    End Function

    Public Shared Function Show(ByVal strMessage As Object, ByVal DialogTitle As Object, ByVal MsgBoxIcon As MessageBoxIcon) As DialogResult
        Result = ShowMessageBoxCore(strMessage, DialogTitle, MsgBoxIcon, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
        Return Result
    End Function

    Public Shared Function Show(ByVal strMessage As Object, ByVal DialogTitle As Object, ByVal MsgBoxIcon As MessageBoxIcon, ByVal MsgBoxButton As MessageBoxButtons) As DialogResult
        Result = ShowMessageBoxCore(strMessage, DialogTitle, MsgBoxIcon, MsgBoxButton, MessageBoxDefaultButton.Button1)
        Return Result
    End Function

    Public Shared Function Show(ByVal strMessage As Object, ByVal DialogTitle As Object, ByVal MsgBoxIcon As MessageBoxIcon, ByVal MsgBoxButton As MessageBoxButtons, ByVal MsgBoxDefaultButton As MessageBoxDefaultButton) As DialogResult
        Result = ShowMessageBoxCore(strMessage, DialogTitle, MsgBoxIcon, MsgBoxButton, MsgBoxDefaultButton)
        Return Result
    End Function

    ''' <summary>
    ''' Fills the whole form with a diagonal gradient and a one-pixel border. The rectangle is one
    ''' pixel smaller than the form so the right and bottom border lines fall inside it.
    ''' </summary>
    Private Shared Sub WinMsg_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles WinMsg.Paint
        Dim WinMsgPane As Graphics
        Dim WinMsgPen As Pen
        Dim rec As Rectangle
        Dim Shadow As LinearGradientBrush

        WinMsgPane = e.Graphics
        WinMsgPen = New Pen(Color.FromArgb(96, 155, 173), 1)
        rec = New Rectangle(0, 0, WinMsg.Width - 1, WinMsg.Height - 1)
        Shadow = New LinearGradientBrush(rec, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), LinearGradientMode.BackwardDiagonal)
        With WinMsgPane
            .Clear(Color.Transparent)
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            .FillRectangle(Shadow, rec)
            .DrawRectangle(WinMsgPen, rec)
        End With
        Shadow.Dispose()
        WinMsgPen.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the press point within the header, the reference for each drag step.
    ''' </summary>
    Private Shared Sub LblHeader_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LblHeader.MouseDown
        MouseOffset = e.Location
    End Sub

    ''' <summary>
    ''' While the held mouse buttons' name matches a string table entry, the form moves by the
    ''' cursor's offset from the press point. Because the header moves with the form, that offset
    ''' resets after each step. For example, a press at (50,10) and a move to (55,12) shift the form
    ''' by (5,2).
    ''' </summary>
    Private Shared Sub LblHeader_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LblHeader.MouseMove
        Dim pressedButtons As MouseButtons
        Dim leftMouseButton As Boolean
        Dim mwScp As Size

        pressedButtons = Control.MouseButtons
        leftMouseButton = String.Compare(pressedButtons.ToString(), Localization.StringTable.acbo(11058)) = 0
        If leftMouseButton Then
            mwScp = New Size(MouseOffset)
            mwScp.Width = e.X - MouseOffset.X
            mwScp.Height = e.Y - MouseOffset.Y
            'Gán Tọa độ mới cho form
            WinMsg.Location = Point.Add(WinMsg.Location, mwScp)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same gradient and border as the form, then draws TitleText in black at (2,4) with
    ''' MessageFont, since the label's own Text is empty.
    ''' </summary>
    Private Shared Sub LblHeader_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles LblHeader.Paint
        Dim HeaderPane As Graphics
        Dim HeaderPen As Pen
        Dim rec As Rectangle
        Dim Shadow As LinearGradientBrush
        Dim TextBrush As SolidBrush
        Dim TextPoint As PointF

        HeaderPane = e.Graphics
        HeaderPen = New Pen(Color.FromArgb(96, 155, 173), 1)
        rec = New Rectangle(0, 0, LblHeader.Width - 1, LblHeader.Height - 1)
        Shadow = New LinearGradientBrush(rec, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), LinearGradientMode.BackwardDiagonal)
        With HeaderPane
            .Clear(Color.Transparent)
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            .FillRectangle(Shadow, rec)
            .DrawRectangle(HeaderPen, rec)
        End With
        TextBrush = New SolidBrush(Color.Black)
        TextPoint = New PointF(2, 4)
        With e.Graphics
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            .DrawString(TitleText.ToString(), MessageFont, TextBrush, TextPoint)
        End With
        Shadow.Dispose()
        HeaderPen.Dispose()
        TextBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Maps the caption back to a result by comparing it against the same string table entries
    ''' ArrangeButtons used as captions, so captions must stay distinct. An unmatched caption leaves
    ''' the Cancel preset. Disposing the form ends ShowDialog in the core.
    ''' </summary>
    Private Shared Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click,
        CmdYes.Click, CmdNo.Click, CmdCancel.Click, CmdAbort.Click, CmdRetry.Click, CmdIgnore.Click
        Dim Sender_0 As Button
        Sender_0 = CType(sender, Button)

        Select Case Sender_0.Text
            Case Localization.StringTable.acbo(11008)
                PressedResult = DialogResult.OK
            Case Localization.StringTable.acbo(11018)
                PressedResult = DialogResult.Cancel
            Case Localization.StringTable.acbo(10958)
                PressedResult = DialogResult.Abort
            Case Localization.StringTable.acbo(10974)
                PressedResult = DialogResult.Retry
            Case Localization.StringTable.acbo(10990)
                PressedResult = DialogResult.Ignore
            Case Localization.StringTable.acbo(11036)
                PressedResult = DialogResult.Yes
            Case Localization.StringTable.acbo(11048)
                PressedResult = DialogResult.No
        End Select

        WinMsg.Dispose()
        'Hủy Object
        WinMsg = Nothing
    End Sub

    ''' <summary>
    ''' Mouse hover and keyboard focus both switch to Standard style, so the active button stands
    ''' out from the flat ones.
    ''' </summary>
    Private Shared Sub Button_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.MouseHover,
        CmdYes.MouseHover, CmdNo.MouseHover, CmdCancel.MouseHover, CmdAbort.MouseHover, CmdRetry.MouseHover, CmdIgnore.MouseHover
        Dim Sender_0 As Button
        Sender_0 = CType(sender, Button)
        Sender_0.FlatStyle = FlatStyle.Standard
    End Sub

    Private Shared Sub Button_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Enter,
        CmdYes.Enter, CmdNo.Enter, CmdCancel.Enter, CmdAbort.Enter, CmdRetry.Enter, CmdIgnore.Enter
        Dim Sender_0 As Button
        Sender_0 = CType(sender, Button)
        Sender_0.FlatStyle = FlatStyle.Standard
    End Sub

    ''' <summary>
    ''' Mouse leave and focus loss restore the Flat style set by ShowButtonAt.
    ''' </summary>
    Private Shared Sub Button_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.MouseLeave,
        CmdYes.MouseLeave, CmdNo.MouseLeave, CmdCancel.MouseLeave, CmdAbort.MouseLeave, CmdRetry.MouseLeave, CmdIgnore.MouseLeave
        Dim Sender_0 As Button
        Sender_0 = CType(sender, Button)
        Sender_0.FlatStyle = FlatStyle.Flat
    End Sub

    Private Shared Sub Button_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Leave,
        CmdYes.Leave, CmdNo.Leave, CmdCancel.Leave, CmdAbort.Leave, CmdRetry.Leave, CmdIgnore.Leave
        Dim Sender_0 As Button
        Sender_0 = CType(sender, Button)
        Sender_0.FlatStyle = FlatStyle.Flat
    End Sub

End Class
End Namespace
