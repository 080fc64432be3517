' Small working replacement for the navigation-bar library that the main window's designer names (a
' third-party control that is not here), written from its callers: a bar that shows one band at a
' time under a caption, with a large button per band below it that switches to that band.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace BS.NavigationBar
    ''' <summary>
    ''' The colour scheme of the bar and its bands.
    ''' </summary>
    Friend Enum NaviLayoutStyle
        Plain = 0
        Blue = 1
        Silver = 2
        Green = 3
        Black = 4
        LightBlue = 5
    End Enum

    Friend Class NaviBand
        Inherits Panel

        Private _clientArea As New Panel()
        Private _layoutStyle As NaviLayoutStyle
        Private _smallImage As Image

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
            _clientArea.Dock = DockStyle.Fill
            Controls.Add(_clientArea)
        End Sub

        ''' <summary>
        ''' The panel that holds the band's own controls.
        ''' </summary>
        Public ReadOnly Property ClientArea As Panel
            Get
                Return _clientArea
            End Get
        End Property

        Public Property LayoutStyle As NaviLayoutStyle
            Get
                Return _layoutStyle
            End Get
            Set(ByVal value As NaviLayoutStyle)
                _layoutStyle = value
                _clientArea.BackColor = NaviBar.StyleColors(value)(2)
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return _smallImage
            End Get
            Set(ByVal value As Image)
                _smallImage = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property
    End Class

    Friend Class NaviBar
        Inherits Panel
        Implements ISupportInitialize

        Private Const CaptionHeight As Integer = 27
        Private Const ButtonHeight As Integer = 36

        Private _activeBand As NaviBand
        Private _layoutStyle As NaviLayoutStyle
        Private _visibleLargeButtons As Integer = 1
        Private _initializing As Boolean

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>
        ''' Header, button and client colours of each style.
        ''' </summary>
        Friend Shared Function StyleColors(ByVal style As NaviLayoutStyle) As Color()
            Select Case style
                Case NaviLayoutStyle.Blue
                    Return {Color.FromArgb(89, 135, 214), Color.FromArgb(195, 218, 249), Color.FromArgb(227, 239, 255)}
                Case NaviLayoutStyle.Silver
                    Return {Color.FromArgb(168, 167, 191), Color.FromArgb(225, 226, 236), Color.FromArgb(243, 243, 247)}
                Case NaviLayoutStyle.Green
                    Return {Color.FromArgb(148, 160, 112), Color.FromArgb(217, 226, 186), Color.FromArgb(243, 242, 231)}
                Case NaviLayoutStyle.Black
                    Return {Color.FromArgb(83, 83, 83), Color.FromArgb(200, 200, 200), Color.FromArgb(235, 235, 235)}
                Case NaviLayoutStyle.LightBlue
                    Return {Color.FromArgb(141, 178, 227), Color.FromArgb(220, 232, 247), Color.FromArgb(240, 250, 250)}
                Case Else
                    Return {SystemColors.ControlDark, SystemColors.Control, SystemColors.Window}
            End Select
        End Function

        Public Property LayoutStyle As NaviLayoutStyle
            Get
                Return _layoutStyle
            End Get
            Set(ByVal value As NaviLayoutStyle)
                _layoutStyle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' How many bands get a large button at the bottom of the bar.
        ''' </summary>
        Public Property VisibleLargeButtons As Integer
            Get
                Return _visibleLargeButtons
            End Get
            Set(ByVal value As Integer)
                _visibleLargeButtons = Math.Max(0, value)
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The band shown; the others are hidden.
        ''' </summary>
        Public Property ActiveBand As NaviBand
            Get
                Return _activeBand
            End Get
            Set(ByVal value As NaviBand)
                _activeBand = value
                For Each band As NaviBand In Bands()
                    band.Visible = band Is value
                Next
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Private Function Bands() As List(Of NaviBand)
            Return Controls.OfType(Of NaviBand)().ToList()
        End Function

        Private Function ButtonRectangle(ByVal index As Integer) As Rectangle
            Dim count As Integer = Math.Min(_visibleLargeButtons, Bands().Count)
            Return New Rectangle(1, Height - 1 - (count - index) * ButtonHeight, Width - 2, ButtonHeight)
        End Function

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is NaviBand Then
                e.Control.Visible = (_activeBand Is Nothing OrElse e.Control Is _activeBand)
                If _activeBand Is Nothing Then _activeBand = DirectCast(e.Control, NaviBand)
            End If
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _initializing OrElse _activeBand Is Nothing Then Return
            Dim count As Integer = Math.Min(_visibleLargeButtons, Bands().Count)
            _activeBand.Bounds = New Rectangle(1, CaptionHeight, Math.Max(0, Width - 2), Math.Max(0, Height - CaptionHeight - 1 - count * ButtonHeight))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim colors As Color() = StyleColors(_layoutStyle)
            Dim g As Graphics = e.Graphics
            g.Clear(colors(1))
            Dim caption As New Rectangle(0, 0, Width, CaptionHeight)
            If caption.Width > 0 Then
                Using brush As New LinearGradientBrush(caption, colors(1), colors(0), LinearGradientMode.Vertical)
                    g.FillRectangle(brush, caption)
                End Using
            End If
            If _activeBand IsNot Nothing Then
                TextRenderer.DrawText(g, _activeBand.Text, Font, New Rectangle(6, 0, Width - 6, CaptionHeight), Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
            Dim bandList As List(Of NaviBand) = Bands()
            For index As Integer = 0 To Math.Min(_visibleLargeButtons, bandList.Count) - 1
                Dim band As NaviBand = bandList(index)
                Dim r As Rectangle = ButtonRectangle(index)
                Using brush As New SolidBrush(If(band Is _activeBand, colors(2), colors(1)))
                    g.FillRectangle(brush, r)
                End Using
                g.DrawLine(New Pen(colors(0)), r.Left, r.Top, r.Right, r.Top)
                Dim textLeft As Integer = r.Left + 6
                If band.SmallImage IsNot Nothing Then
                    g.DrawImage(band.SmallImage, New Rectangle(r.Left + 6, r.Top + (r.Height - 16) \ 2, 16, 16))
                    textLeft += 22
                End If
                TextRenderer.DrawText(g, band.Text, Font, New Rectangle(textLeft, r.Top, r.Right - textLeft, r.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            Next
            g.DrawRectangle(New Pen(colors(0)), 0, 0, Width - 1, Height - 1)
        End Sub

        ''' <summary>
        ''' A click on a band's large button shows that band.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim bandList As List(Of NaviBand) = Bands()
            For index As Integer = 0 To Math.Min(_visibleLargeButtons, bandList.Count) - 1
                If ButtonRectangle(index).Contains(e.Location) Then
                    ActiveBand = bandList(index)
                    Return
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            PerformLayout()
        End Sub
    End Class
End Namespace
