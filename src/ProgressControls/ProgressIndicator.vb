Namespace ProgressControls
    ''' <summary>
    ''' A circular "busy" spinner: NumberOfCircles dots on a ring, of which the
    ''' NumberOfVisibleCircles behind the moving head are drawn, fading. Start runs the animation
    ''' (one step every AnimationSpeed milliseconds) and Stop halts it. ShowPercentage draws
    ''' Percentage in the middle.
    ''' </summary>
    Friend Class ProgressIndicator
        Inherits Control

        Private WithEvents _timer As New Timer()
        ''' <summary>
        ''' Index of the leading dot, kept within 0 to count-1 by OnTick's wrap; Start and Stop do
        ''' not reset it, so a restarted spinner resumes where it halted.
        ''' </summary>
        Private _head As Integer

        Public Property CircleColor As Color = Color.FromArgb(20, 20, 20)
        ''' <summary>Dot diameter as a fraction of the space between two dots on the ring.</summary>
        Public Property CircleSize As Single = 1.0!
        Public Property NumberOfCircles As Integer = 8
        Public Property NumberOfVisibleCircles As Integer = 8
        Public Property Percentage As Single
        Public Property ShowPercentage As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            ' Default step of 100 ms; AnimationSpeed reads and writes this same interval.
            _timer.Interval = 100
        End Sub

        Public Property AnimationSpeed As Integer
            Get
                Return _timer.Interval
            End Get
            Set(ByVal value As Integer)
                ' Values below 1 become 1, since a Timer's interval must be positive.
                _timer.Interval = Math.Max(1, value)
            End Set
        End Property

        Public Sub Start()
            _timer.Start()
        End Sub

        Public Sub [Stop]()
            _timer.Stop()
            ' The repaint runs with the timer off, so it draws no dots and the ring disappears; a
            ' shown percentage stays.
            Invalidate()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
            ' Math.Max keeps the Mod divisor at least 1 when NumberOfCircles is 0 or negative;
            ' with 8 dots the head goes 6, 7, 0.
            _head = (_head + 1) Mod Math.Max(1, NumberOfCircles)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim count As Integer = Math.Max(1, NumberOfCircles)
            Dim side As Single = Math.Min(Width, Height)
            ' The ring spacing is pi times side over count; half of it, times CircleSize, is the
            ' dot diameter, never under 1. For side 100, 8 dots and size 1 this is about 19.6,
            ' giving a radius of about 40.2, so the dots stay inside the square.
            Dim dot As Single = Math.Max(1.0!, CSng(Math.PI * side / count / 2 * CircleSize))
            Dim radius As Single = (side - dot) / 2
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            If _timer.Enabled Then
                Dim shown As Integer = Math.Min(count, Math.Max(0, NumberOfVisibleCircles))
                For i As Integer = 0 To shown - 1
                    ' Dot i trails the head by i steps; adding count keeps the Mod operand
                    ' non-negative, e.g. head 1, i 3, count 8 gives slot 6.
                    Dim angle As Double = 2 * Math.PI * ((_head - i + count) Mod count) / count
                    ' The head is opaque and the trail fades linearly; with 4 shown the alphas are
                    ' 255, 191, 128, 64. When shown is 0 the loop never runs, so there is no
                    ' division by zero.
                    Dim alpha As Integer = CInt(255 * (shown - i) / shown)
                    Using brush As New SolidBrush(Color.FromArgb(alpha, CircleColor))
                        e.Graphics.FillEllipse(brush, CSng(Width / 2 + radius * Math.Cos(angle) - dot / 2), CSng(Height / 2 + radius * Math.Sin(angle) - dot / 2), dot, dot)
                    End Using
                Next
            End If
            If ShowPercentage Then
                Using format As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}, brush As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(Percentage.ToString("0") & "%", Font, brush, New RectangleF(0, 0, Width, Height), format)
                End Using
            End If
        End Sub
    End Class
End Namespace
