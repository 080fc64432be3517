' Small working replacement for the LoadingCircle spinner control (a third-party control that is not
' here), written from its callers: a ring of spokes whose highlighted spoke turns while Active.
Imports System.Drawing.Drawing2D

Namespace ev
    Friend Class LoadingCircle
        Inherits Control

        Friend Enum LoadingCircleStyle
            Custom = 0
            MacOSX = 1
        End Enum

        Private WithEvents _timer As New Timer()
        Private _active As Boolean
        Private _color As Color = Color.DarkGray
        Private _innerCircleRadius As Integer = 5
        Private _outerCircleRadius As Integer = 11
        Private _numberSpoke As Integer = 12
        Private _spokeThickness As Integer = 2
        Private _stylePreset As LoadingCircleStyle = LoadingCircleStyle.Custom
        ' The spoke drawn darkest; it moves one place on every tick.
        Private _position As Integer

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            _timer.Interval = 100
        End Sub

        ''' <summary>
        ''' Turns the spokes while True.
        ''' </summary>
        Public Property Active As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                _active = value
                _timer.Enabled = value
                Invalidate()
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(ByVal value As Color)
                _color = value
                Invalidate()
            End Set
        End Property

        Public Property InnerCircleRadius As Integer
            Get
                Return _innerCircleRadius
            End Get
            Set(ByVal value As Integer)
                _innerCircleRadius = value
                Invalidate()
            End Set
        End Property

        Public Property OuterCircleRadius As Integer
            Get
                Return _outerCircleRadius
            End Get
            Set(ByVal value As Integer)
                _outerCircleRadius = value
                Invalidate()
            End Set
        End Property

        Public Property NumberSpoke As Integer
            Get
                Return _numberSpoke
            End Get
            Set(ByVal value As Integer)
                _numberSpoke = Math.Max(1, value)
                _position = 0
                Invalidate()
            End Set
        End Property

        Public Property SpokeThickness As Integer
            Get
                Return _spokeThickness
            End Get
            Set(ByVal value As Integer)
                _spokeThickness = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Milliseconds between two steps of the turn.
        ''' </summary>
        Public Property RotationSpeed As Integer
            Get
                Return _timer.Interval
            End Get
            Set(ByVal value As Integer)
                _timer.Interval = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>
        ''' A preset sets the spoke count, sizes and speed together; Custom keeps what is set.
        ''' </summary>
        Public Property StylePreset As LoadingCircleStyle
            Get
                Return _stylePreset
            End Get
            Set(ByVal value As LoadingCircleStyle)
                _stylePreset = value
                If value = LoadingCircleStyle.MacOSX Then
                    NumberSpoke = 12
                    SpokeThickness = 2
                    InnerCircleRadius = 5
                    OuterCircleRadius = 11
                    RotationSpeed = 100
                End If
            End Set
        End Property

        Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
            _position = (_position + 1) Mod _numberSpoke
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _active Then Return
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim center As New PointF(Width / 2.0F, Height / 2.0F)
            For spoke As Integer = 0 To _numberSpoke - 1
                ' The spoke at _position is drawn solid; those behind it fade out.
                Dim age As Integer = (_position - spoke + _numberSpoke) Mod _numberSpoke
                Dim alpha As Integer = 255 - age * 200 \ _numberSpoke
                Dim angle As Double = 2 * Math.PI * spoke / _numberSpoke
                Dim inner As New PointF(center.X + CSng(Math.Cos(angle) * _innerCircleRadius), center.Y + CSng(Math.Sin(angle) * _innerCircleRadius))
                Dim outer As New PointF(center.X + CSng(Math.Cos(angle) * _outerCircleRadius), center.Y + CSng(Math.Sin(angle) * _outerCircleRadius))
                Using pen As New Pen(Color.FromArgb(alpha, _color), _spokeThickness)
                    pen.StartCap = LineCap.Round
                    pen.EndCap = LineCap.Round
                    e.Graphics.DrawLine(pen, inner, outer)
                End Using
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
