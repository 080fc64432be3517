' Draws a button-like panel with a rounded outline, a gradient top band, a solid lower band and a
' centred caption, all tinted by one accent colour. Mouse and focus events start one of two
' timers, OnTimer or OutTimer. Each tick steps _borderAlpha and _hoverLevel up or down, then calls
' SetTargetState, which stores a state string and repaints. The Paint handler reads those fields
' to choose the band colours and three layered border strokes, so animation state lives only in
' the fields the timers change.
Namespace App.Controls2
Friend Class GradientPanel
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private _accentColor As Color = Color.FromArgb(0, 152, 255)
    ''' <summary>
    ''' Every setter here stores the value and calls Refresh, so a change is redrawn at once.
    ''' </summary>
    Public Property AccentColor() As Color
        Get
            Return Me._accentColor
        End Get
        Set
            Me._accentColor = value
            Call Refresh()
        End Set
    End Property

    Private _topLevel As Integer = 192
    ''' <summary>
    ''' Shadows hides the inherited member of the same name; Paint subtracts _hoverLevel (up to 96)
    ''' from this value as a colour alpha, so it needs to stay between 96 and 255.
    ''' </summary>
    Public Shadows Property TopLevel() As Integer
        Get
            Return Me._topLevel
        End Get
        Set
            Me._topLevel = value
            Call Refresh()
        End Set
    End Property

    Private _maxLevel As Integer = 255
    Public Property MaxLevel() As Integer
        Get
            Return Me._maxLevel
        End Get
        Set
            Me._maxLevel = value
            Call Refresh()
        End Set
    End Property

    Private _captionText As String = Localization.StringTable.acbo(31934)
    Public Property CaptionText() As String
        Get
            Return Me._captionText
        End Get
        Set
            Me._captionText = value
            Call Refresh()
        End Set
    End Property

    Private _foreColor As Color = Color.White
    ''' <summary>
    ''' Shadows the base ForeColor; Paint draws the caption with this colour combined with
    ''' ForeAlpha, not the inherited value.
    ''' </summary>
    Public Shadows Property ForeColor() As Color
        Get
            Return Me._foreColor
        End Get
        Set
            Me._foreColor = value
            Call Refresh()
        End Set
    End Property

    Private _foreAlpha As Integer = 255
    Public Property ForeAlpha() As Integer
        Get
            Return Me._foreAlpha
        End Get
        Set
            Me._foreAlpha = value
            Call Refresh()
        End Set
    End Property

    Private _targetState As String = Localization.StringTable.acbo(31946)
    Private _hoverLevel As Integer = 0
    Private _pressLevel As Integer = 0
    Private _borderAlpha As Integer = 0
    Private _isPressed As Boolean = False
    Private _isMouseOver As Boolean = False

    ''' <summary>
    ''' Traces four arcs of diameter 2r clockwise from the top-left corner, and CloseFigure joins
    ''' them with straight edges; for re = (0,0,99,29) and r = 3 the arcs sit at (0,0), (93,0),
    ''' (93,23) and (0,23).
    ''' </summary>
    Public Function CreateRoundedPath(ByVal re As Rectangle, ByVal r As Integer) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath()
        path.AddArc(re.X, re.Y, (r * 2), (r * 2), 180, 90)
        path.AddArc(((re.X + re.Width) - (r * 2)), re.Y, (r * 2), (r * 2), 270, 90)
        path.AddArc(((re.X + re.Width) - (r * 2)), ((re.Y + re.Height) - (r * 2)), (r * 2), (r * 2), 0, 90)
        path.AddArc(re.X, (re.Bottom - (r * 2)), (r * 2), (r * 2), 90, 90)
        path.CloseFigure()
        Return path
    End Function

    Public Sub SetTargetState(ByVal state As String)
        _targetState = state
        Call Refresh()
    End Sub

    ''' <summary>
    ''' If focus is lost mid-press, the glow fades out, since no MouseUp may follow to end the
    ''' press.
    ''' </summary>
    Private Sub GradientPanel_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        If Me._isPressed Then
            OnTimer.Enabled = False
            OutTimer.Enabled = True
            Me._isPressed = False
        End If
    End Sub

    Private Sub GradientPanel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
        _isMouseOver = True
        OnTimer.Enabled = True
        OutTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Also handles SizeChanged, so a resize starts the fade-out unless the panel is pressed.
    ''' </summary>
    Private Sub GradientPanel_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged, Me.MouseLeave
        _isMouseOver = False
        If Not _isPressed Then
            OnTimer.Enabled = False
            OutTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A left press jumps straight to full glow (border 255, hover 96) and the pressed state,
    ''' stopping OnTimer so it cannot overwrite that state.
    ''' </summary>
    Private Sub GradientPanel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _isPressed = True
            OnTimer.Enabled = False
            _borderAlpha = 255
            _hoverLevel = 96
            SetTargetState(Localization.StringTable.acbo(31992))
        End If
    End Sub

    ''' <summary>
    ''' When the pointer is still over the panel, OnTimer restarts with both levels already at their
    ''' maximum, so its first tick stops it and switches to the hover state string, redrawing the
    ''' unpressed look.
    ''' </summary>
    Private Sub GradientPanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        _isPressed = False
        If _isMouseOver Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                OnTimer.Enabled = True
                OutTimer.Enabled = False
            End If
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                OnTimer.Enabled = False
                OutTimer.Enabled = True
            End If
        End If
    End Sub

    Private Sub GradientPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Everything is drawn onto an off-screen bitmap and copied to the screen in one DrawImage
        ' call.
        Dim bmp As New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim rect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        ' The top band takes two fifths of the height. For Height 30 it is 12 pixels, and the
        ' bottom band starts at 12 (one pixel of overlap) with height 16, ending at 28 like
        ' fillRect.
        Dim topRect As New Rectangle(1, 1, Me.Width - 3, CInt(Int(Me.Height / 5 * 2)))
        Dim bottomRect As New Rectangle(1, topRect.Bottom - 1, Me.Width - 3, Me.Height - topRect.Height - 2)
        Dim fillRect As New Rectangle(1, 1, Me.Width - 3, Me.Height - 3)
        Dim outlinePen As New Pen(Me._accentColor)
        Dim whiteBrush As New SolidBrush(Color.White)
        Dim path As Drawing2D.GraphicsPath = CreateRoundedPath(rect, 3)
        g.DrawPath(outlinePen, path)
        g.FillRectangle(whiteBrush, fillRect)
        Dim textRect As New Rectangle(-1, -1, Me.Width, Me.Height)
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        Dim textPath As New Drawing2D.GraphicsPath()
        Dim textBrush As New SolidBrush(Color.FromArgb(Me._foreAlpha, Me._foreColor))
        Dim gb As Drawing2D.LinearGradientBrush
        Dim solidBrush As SolidBrush
        ' The pressed state adds a silver underlay and shifts the caption one pixel down and
        ' right. The two hover-driven states darken the top gradient by _hoverLevel, while the
        ' other branch keeps the full TopLevel alpha there.
        If Me._targetState = Localization.StringTable.acbo(31992) Then
            Dim silverBrush As New SolidBrush(Color.Silver)
            g.FillRectangle(silverBrush, fillRect)
            silverBrush.Dispose()
            gb = New Drawing2D.LinearGradientBrush(topRect, Color.White, Color.FromArgb(Me._topLevel - Me._hoverLevel, Me._accentColor), Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(gb, topRect)
            solidBrush = New SolidBrush(Color.FromArgb(Me._maxLevel - Me._hoverLevel, Me._accentColor))
            g.FillRectangle(solidBrush, bottomRect)
            textRect.Offset(1, 1)
        ElseIf Me._targetState = Localization.StringTable.acbo(32010) Then
            gb = New Drawing2D.LinearGradientBrush(topRect, Color.White, Color.FromArgb(Me._topLevel - Me._hoverLevel, Me._accentColor), Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(gb, topRect)
            solidBrush = New SolidBrush(Color.FromArgb(Me._maxLevel - Me._hoverLevel, Me._accentColor))
            g.FillRectangle(solidBrush, bottomRect)
            textRect.Offset(0, 0)
        Else
            gb = New Drawing2D.LinearGradientBrush(topRect, Color.White, Color.FromArgb(Me._topLevel, Me._accentColor), Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(gb, topRect)
            solidBrush = New SolidBrush(Color.FromArgb(Me._maxLevel - Me._hoverLevel, Me._accentColor))
            g.FillRectangle(solidBrush, bottomRect)
            textRect.Offset(0, 0)
        End If

        ' OnTimer can leave _borderAlpha at 256 (sixteen steps of 16 from 0), so it is clamped
        ' back to 255 before use as an alpha.
        If Me._borderAlpha >= 256 Then
            Me._borderAlpha = 255
        End If
        Dim alpha As Integer = Me._borderAlpha
        If alpha < 0 Then
            alpha = 0
        End If
        Dim borderRect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        Dim borderPen As New Pen(Color.FromArgb(alpha, Me._accentColor))
        Dim borderPath As Drawing2D.GraphicsPath = CreateRoundedPath(borderRect, 3)
        g.DrawPath(borderPen, borderPath)

        ' The middle and inner strokes only appear once the border alpha passes 96 and 160. For
        ' _borderAlpha 200 the outer, middle and inner alphas are 200, 104 and 40, giving a glow
        ' that thickens inward as it brightens.
        alpha = Me._borderAlpha
        If alpha < 96 Then
            alpha = 96
        End If
        Dim middleRect As New Rectangle(1, 1, Me.Width - 3, Me.Height - 3)
        Dim middlePen As New Pen(Color.FromArgb(alpha - 96, Me._accentColor))
        Dim middlePath As Drawing2D.GraphicsPath = CreateRoundedPath(middleRect, 2)
        g.DrawPath(middlePen, middlePath)

        alpha = Me._borderAlpha
        If alpha < 160 Then
            alpha = 160
        End If
        Dim innerRect As New Rectangle(2, 2, Me.Width - 5, Me.Height - 5)
        Dim innerPen As New Pen(Color.FromArgb(alpha - 160, Me._accentColor))
        Dim innerPath As Drawing2D.GraphicsPath = CreateRoundedPath(innerRect, 1)
        g.DrawPath(innerPen, innerPath)

        ' The caption is added to a path and filled, so ForeAlpha can make it translucent;
        ' textRect's earlier offset moves it for the pressed look.
        textPath.AddString(Me._captionText, Me.Font.FontFamily, CInt(Me.Font.Style), Me.Font.Size, textRect, sf)
        g.FillPath(textBrush, textPath)
        e.Graphics.DrawImage(bmp, 0, 0)
        ' Every pen, brush, path, format, graphics and bitmap created above is disposed here, on
        ' each paint.
        innerPath.Dispose()
        innerPen.Dispose()
        middlePath.Dispose()
        middlePen.Dispose()
        borderPath.Dispose()
        borderPen.Dispose()
        solidBrush.Dispose()
        gb.Dispose()
        textBrush.Dispose()
        textPath.Dispose()
        sf.Dispose()
        path.Dispose()
        whiteBrush.Dispose()
        outlinePen.Dispose()
        g.Dispose()
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' Border alpha rises by 16 and hover level by 6, so both reach their caps on the sixteenth
    ''' tick. The next tick clamps them to 255 and 96 and disables the timer.
    ''' </summary>
    Private Sub OnTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles OnTimer.Tick
        If _borderAlpha < 255 Then
            _borderAlpha += 16
        Else
            Me.OnTimer.Enabled = False
            _borderAlpha = 255
        End If
        If _hoverLevel < 96 Then
            _hoverLevel += 6
        Else
            Me.OnTimer.Enabled = False
            _hoverLevel = 96
        End If
        SetTargetState(Localization.StringTable.acbo(32010))
    End Sub

    ''' <summary>
    ''' Fading back from full glow, border alpha falls by 16 from 255 down to 15 and then snaps to
    ''' 0, while hover level drops by 6 from 96 to 0. Each tick then sets the third state string.
    ''' </summary>
    Private Sub OutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles OutTimer.Tick
        If _borderAlpha > 16 Then
            _borderAlpha -= 16
        Else
            Me.OutTimer.Enabled = False
            _borderAlpha = 0
        End If
        If _hoverLevel > 0 Then
            _hoverLevel -= 6
        Else
            Me.OnTimer.Enabled = False
            _hoverLevel = 0
        End If
        SetTargetState(Localization.StringTable.acbo(32024))
    End Sub
End Class
End Namespace
