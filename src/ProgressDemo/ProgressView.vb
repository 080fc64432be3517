' Implements a progress control that shows an animated indicator with a status label, then hides
' itself after a short delay. Active drives the cycle: True starts the indicator and shows the
' control, while False arms AnimationTimer, whose Tick stops the indicator and hides the control
' half a second later. The Set methods route to the matching properties. SetTarget stores the
' object that PositionStatusLabel reads by late binding to centre the control.
Namespace ProgressDemo
Class ProgressView
    Dim Lbl As String = Localization.StringTable.acbo(32474)
    Dim Tips As String
    Dim mValue As Long
    ''' <summary>
    ''' Object whose size values PositionStatusLabel reads by late binding; it stays Nothing until
    ''' SetTarget is called.
    ''' </summary>
    Dim Control As Object
    Dim AutoClose As Boolean

    Public Overridable Property Caption() As String
        Get
            Return Lbl
        End Get
        Set(ByVal value As String)
            Lbl = value
        End Set
    End Property

    Public Overridable Property StatusText() As String
        Get
            Return Tips
        End Get
        Set(ByVal value As String)
            Tips = value
            ' Unlike Caption, the new text reaches Label2 immediately.
            Me.Label2.Text = Tips
        End Set
    End Property

    Public Overridable Property Duration() As Long
        Get
            Return mValue
        End Get
        Set(ByVal value As Long)
            mValue = value
            ' A value of 1 disables AnimationTimer and cancels any pending delayed hide; other
            ' values are only stored.
            If mValue = 1 Then
                Me.AnimationTimer.Enabled = False
            End If
        End Set
    End Property

    Public Overridable Property ShowPercentage() As Boolean
        Get
            Return Me.ProgressIndicator1.ShowPercentage
        End Get
        Set(ByVal value As Boolean)
            Me.ProgressIndicator1.ShowPercentage = value
        End Set
    End Property

    Public Overridable Property Percentage() As Single
        Get
            Return Me.ProgressIndicator1.Percentage
        End Get
        Set(ByVal value As Single)
            Me.ProgressIndicator1.Percentage = Convert.ToSingle(value)
        End Set
    End Property

    Public Sub SetTarget(ByVal target As Object)
        Me.Control = target
    End Sub

    ' The designers and the screens set the properties above through these calls.
    Public Sub SetCaption(ByVal value As String)
        Caption = value
    End Sub

    Public Sub SetStatusText(ByVal value As String)
        StatusText = value
    End Sub

    Public Sub SetDuration(ByVal value As Long)
        Duration = value
    End Sub

    Public Sub SetShowPercentage(ByVal value As Boolean)
        ShowPercentage = value
    End Sub

    Public Sub SetPercentage(ByVal value As Single)
        Percentage = value
    End Sub

    Public Sub SetActive(ByVal value As Boolean)
        Active = value
    End Sub

    Public Overridable WriteOnly Property Active() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                Me.ProgressIndicator1.Start()
                Me.Visible = True
                ' Disabling the timer cancels a hide armed by an earlier False, so False followed
                ' quickly by True keeps the control visible.
                Me.AnimationTimer.Enabled = False
            Else
                Me.AnimationTimer.Interval = 500
                Me.AnimationTimer.Enabled = True
            End If
        End Set
    End Property

    Private Sub AnimationTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles AnimationTimer.Tick
        ' The timer is disabled first so the hide runs once per arming rather than every 500 ms.
        Me.AnimationTimer.Enabled = False
        Me.ProgressIndicator1.Stop()
        Me.Visible = False
    End Sub

    Public Sub PositionStatusLabel()
        Try
            ' Centres the control on the target's value: with 801 and a width of 200, (801-200)/2
            ' = 300.5, which CInt rounds to 300. Any failure, including a Nothing target, is
            ' swallowed and leaves the position unchanged.
            Me.Left = CInt((CallByName(Me.Control, Localization.StringTable.acbo(6110), CallType.Get) - Me.Width) / 2)
            Me.Top = CInt((CallByName(Me.Control, Localization.StringTable.acbo(6094), CallType.Get) - Me.Height) / 2)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ProgressView_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.ProgressIndicator1.CircleColor = Color.FromArgb(255, 179, 47)
    End Sub

    ''' <summary>
    ''' Stops the indicator right after the designer builds it, so it stays idle until Active is set
    ''' to True.
    ''' </summary>
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.ProgressIndicator1.Stop()
    End Sub

    Private Sub UserControl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim p As New Pen(Color.FromArgb(96, 155, 173), 1.0F)
        ' Subtracting one from the width and height keeps the right and bottom edges of the
        ' 1-pixel border inside the control.
        Dim rect As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        Dim linearBrush As New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.FromArgb(166, 197, 227), Color.FromArgb(245, 251, 251), Drawing2D.LinearGradientMode.BackwardDiagonal)

        g.Clear(Color.FromArgb(250, 250, 250))
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

        g.FillRectangle(linearBrush, rect)
        g.DrawRectangle(p, rect)

        ' Only the brush and pen are disposed here; the Graphics belongs to the paint event.
        g = Nothing
        linearBrush.Dispose()
        p.Dispose()

    End Sub
End Class
End Namespace
