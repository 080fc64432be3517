' A confirmation dialog that shows a message and a caption and reports OK only when the first
' command link is clicked. Every other way of closing it reports No. Panel1 works as a custom
' title bar: it is painted with a gradient, shows the caption text and moves the window when
' dragged. Panel2 gets the same gradient inside a border.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Namespace ExitConfirmation
Partial Class ConfirmationDialog

    ''' <summary>
    ''' InitializeComponent must run first because it creates Label1. The caption goes into Text,
    ''' which Panel1_Paint draws on the title bar.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal caption As String)
        InitializeComponent()
        Label1.Text = message
        Me.Text = caption
    End Sub

    <DllImportAttribute("user32.dll", EntryPoint:="ReleaseCapture")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function

    <DllImportAttribute("user32.dll", EntryPoint:="SendMessage")> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Any result other than OK is turned into No here, including None or Cancel from the close box
    ''' or Alt+F4. Callers therefore only ever see OK or No.
    ''' </summary>
    Private Sub ConfirmationDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iscc = Me.DialogResult <> System.Windows.Forms.DialogResult.OK
        If iscc Then
            Me.DialogResult = System.Windows.Forms.DialogResult.No '不管之前是什么,都有赋值这个值.
        End If
    End Sub

    Private Sub Panel1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ' Dragging is allowed only with the left button, and only while the window is not
        ' maximized.
        Dim target = e.Button = Windows.Forms.MouseButtons.Left And Me.WindowState <> Windows.Forms.FormWindowState.Maximized
        If target Then '限制:当窗体处于最大化,不能使用鼠标拖动窗体
            DragForm()
        End If
    End Sub

    Private Sub DragForm()
        ' The panel captures the mouse when the button goes down, so that capture is released
        ' before Windows is asked to take over.
        ReleaseCapture()
        ' This sends WM_NCLBUTTONDOWN with hit-test 2 (caption), so Windows runs its own move loop
        ' as if the real title bar had been pressed.
        SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

    Private Sub ConfirmationDialog_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Focus starts on the confirm link, so Enter or Space at once confirms.
        Me.ActiveControl = Me.CommandLink1
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Dim g As Graphics = e.Graphics
        Dim pen = New Pen(Color.FromArgb(96, 155, 173), 1)
        ' The width and height are reduced by one so that the 1-pixel border fits inside the
        ' panel. For example, a 200x40 panel gives a 199x39 rectangle.
        Dim rect = New Rectangle(0, 0, Me.Panel2.Width - 1, Me.Panel2.Height - 1)
        Dim earth As LinearGradientBrush = New LinearGradientBrush(rect, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), LinearGradientMode.BackwardDiagonal)
        With g
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .FillRectangle(earth, rect)
            .DrawRectangle(pen, rect)
        End With
        ' A new brush and pen are made on every paint, so both are disposed here.
        earth.Dispose()
        pen.Dispose()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim g As Graphics = e.Graphics
        Dim pen = New Pen(Color.FromArgb(96, 155, 173), 1)
        ' Only the width is reduced here, so the bottom border line falls on y = Height, just
        ' outside the panel, and does not show.
        Dim rect = New Rectangle(0, 0, Me.Panel1.Width - 1, Me.Panel1.Height)
        Dim earth As LinearGradientBrush = New LinearGradientBrush(rect, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), LinearGradientMode.BackwardDiagonal)
        With g
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .FillRectangle(earth, rect)
            .DrawRectangle(pen, rect)
        End With
        Dim foreBrush As New SolidBrush(Color.Black)
        '偏移量
        Dim point = New PointF(2, 8)
        With e.Graphics
            .CompositingMode = CompositingMode.SourceOver
            .CompositingQuality = CompositingQuality.HighQuality
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .DrawString(Me.Text, Me.Font, foreBrush, point)
        End With
        foreBrush.Dispose()
        earth.Dispose()
        pen.Dispose()
    End Sub

    Private Sub ConfirmButton_Click(sender As Object, e As System.EventArgs) Handles CommandLink1.Click
        ' The result is set before Close so that FormClosing sees OK and keeps it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As System.EventArgs) Handles CommandLink2.Click
        ' This sets No directly, the same result FormClosing gives for any other way of closing.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class
End Namespace
