' A fixed-height row control that paints a summary of one route entry and reports user actions as
' events. Hovering or selecting tints the background, and selecting also grows the height. A click
' selects the row and raises Completed with the held route layer. The two attached image link
' panels have their ItemSelected forwarded as StateChanged.
Imports RouteOverlay
Imports App.Widgets

Namespace StepProgress
Partial Class StepsPanel
    ''' <summary>
    ''' Route item returned by GetDataItem and passed out with Completed.
    ''' </summary>
    Private _JsonLineJsonLine As RouteLayer
    ''' <summary>
    ''' Divided by 1000 and rounded to one decimal, both in GetElapsedSecondsText and in the painted
    ''' text; 12345 gives 12.3.
    ''' </summary>
    Private _iGroupID As Double
    Private _iZoneID As Double
    Private _iLineID As String
    ''' <summary>
    ''' Painted as whole minutes after dividing by 60; Math.Round uses banker's rounding, so 150
    ''' gives 2.5 and then 2.
    ''' </summary>
    Private _iAdd As Double
    ''' <summary>
    ''' Extra height in pixels added while selected.
    ''' </summary>
    Private _iStepIndex As Integer
    Private _bSelected As Boolean
    ''' <summary>
    ''' True while the pointer is over the control; it tints the background just as selection does.
    ''' </summary>
    Private _bEnter As Boolean
    Private btnLast As ImageLinkPanel
    Private btnNext As ImageLinkPanel
    Event StepChanged As dn.StepChangedHandler
    Event Completed As dm.CompletedHandler
    Event StateChanged As dp.DataChangedHandler

    Public Function GetDataItem() As RouteLayer
        Return _JsonLineJsonLine
    End Function
    Public Function GetElapsedSecondsText() As String
        Return Math.Round(_iGroupID / 1000, 1).ToString
    End Function
    Public Function GetTotalSecondsText() As String
        Return Math.Round(_iZoneID, 1).ToString
    End Function
    Public Function GetSelected() As Boolean
        Return _bSelected
    End Function
    Public Sub SetSelected(e As Boolean)
        _bSelected = e
        If _bSelected Then
            ' With _iStepIndex at 30 the selected height is 100, but painting still covers only
            ' the top 70 pixels.
            Me.Height = 70 + _iStepIndex
        Else
            Me.Height = 70
        End If
    End Sub

    Public Function GetStepSource() As ImageLinkPanel
        Return btnLast
    End Function
    Public Sub SetStepSource(e As ImageLinkPanel)
        btnLast = e
        ' Each call adds another handler to the panel it is given.
        AddHandler btnLast.ItemSelected, AddressOf fnInvokeLastButtonClick
    End Sub
    Public Function GetStepTarget() As ImageLinkPanel
        Return btnNext
    End Function
    Public Sub SetStepTarget(e As ImageLinkPanel)
        btnNext = e
        AddHandler btnNext.ItemSelected, AddressOf fnInvokeNextButtonClick
    End Sub


    Public Sub New()
        InitializeComponent()
        ' Double buffering keeps the repaints requested on mouse enter and leave from flickering.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
    End Sub

    Private Sub fnMouseEnter(ByVal [e] As Object, ByVal o As EventArgs) Handles Me.MouseEnter
        _bEnter = True
        Invalidate()
    End Sub

    Private Sub fnMouseLeave(ByVal [e] As Object, ByVal o As EventArgs) Handles Me.MouseLeave
        _bEnter = False
        Invalidate()
    End Sub
    Private Sub fnControlClick(ByVal [e] As Object, ByVal o As EventArgs) Handles Me.Click
        ' This sets _bSelected, so the check below passes on every click.
        SetSelected(True)
        If _bSelected Then
            RaiseEvent Completed(_JsonLineJsonLine)
        End If
    End Sub


    Private Sub fnOnPaint(ByVal [e] As Object, o As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If GetSelected() OrElse _bEnter Then
            Dim backBrush As SolidBrush = New SolidBrush(Color.FromArgb(235, 241, 251))
            Try
                o.Graphics.FillRectangle(backBrush, New Rectangle(0, 0, Me.Width - 1, 69))
            Finally
                If backBrush IsNot Nothing Then backBrush.Dispose()
            End Try
        End If
        ' The border is drawn at a fixed 70-pixel height whatever the current Height.
        o.Graphics.DrawRectangle(Pens.LightGray, New Rectangle(0, 0, Me.Width - 1, 69))
        '主要内容
        Dim fnt As Font = New Font("微软雅黑", 9)
        Try
            ' The first line shows minutes, the 元 amount and the distance in metres, separated by
            ' bars.
            o.Graphics.DrawString(String.Concat(Math.Round(_iAdd / 60, 0).ToString, "分钟 | ", Math.Round(_iGroupID / 1000, 1).ToString, "元 | ", Math.Round(_iZoneID, 1).ToString, "米"), fnt, Brushes.Gray, New PointF(20, 10))
            o.Graphics.DrawString(Convert.ToString("起步时间：") & _iLineID, fnt, Brushes.DarkGray, New PointF(20, 35))
        Finally
            If fnt IsNot Nothing Then fnt.Dispose()
        End Try
    End Sub

    Private Sub fnInvokeGroupChange(group As String, enlarge As Boolean)
        RaiseEvent StepChanged(group, enlarge)
    End Sub

    Private Sub fnInvokeNextButtonClick(e As bo.DataChangedArgs)
        RaiseEvent StateChanged(e)
    End Sub


    Private Sub fnInvokeLastButtonClick(e As bo.DataChangedArgs)
        ' Both panels raise the same event, so handlers can tell them apart only by the arguments.
        RaiseEvent StateChanged(e)

    End Sub

End Class
End Namespace
