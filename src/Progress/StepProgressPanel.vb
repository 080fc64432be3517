' A WinForms panel that shows a route's steps. Assigning Report reads two totals and a step array
' from the layer's GetRoute() JSON, then fills flpSteps with the Model panel, one StepInfoPanel
' per step and the Session panel, and adds up their heights. Expanded switches the panel between a
' 70-pixel summary header and the header plus all that content. Paint draws the header summary,
' and events from the child panels are raised again as this panel's own events.
Imports Newtonsoft.Json.Linq

Namespace Progress
''' <summary>
''' 左右结构面板(右边)
''' </summary>
Friend Class StepProgressPanel

    Public Event StepChanged As dn.StepChangedHandler   ' 步骤改变

    Public Event ReportReady As dm.CompletedHandler   ' 点击面板, 数据已就绪

    Public Event DataChanged As dp.DataChangedHandler   ' 选择的数据改变

    Private Items_ As RouteOverlay.RouteLayer   ' 绑定的数据

    Private totalKiloMeter As Double  ' 总计距离(米)
    Private totalSeconds As Double  ' 总计秒数

    Private ItemsHeight As Integer  ' 内容总高度

    Private onEnterShow As Boolean  ' 鼠标进入

    Private isExpanded As Boolean    ' 是否展开

    Private model_ As App.Widgets.ImageLinkPanel

    Private session_ As App.Widgets.ImageLinkPanel

    Public Sub New()
        InitializeComponent()
        ' Double buffering keeps the header from flickering when hover changes call Invalidate.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.UpdateStyles()
    End Sub

    ''' <summary>
    ''' 绑定的路线数据
    ''' </summary>
    Public Property Report As RouteOverlay.RouteLayer
        Get
            Return Items_
        End Get
        Set(value As RouteOverlay.RouteLayer)
            Items_ = value
            If Items_ Is Nothing Then
                ' When the value is Nothing, only the field is updated; the totals, height and
                ' child controls are left as they were.
                Return
            End If
            ' Double.Parse uses the current culture and throws if the token text is not numeric.
            totalKiloMeter = Double.Parse(Items_.GetRoute()(Localization.StringTable.acbo(9122)).ToString())
            totalSeconds = Double.Parse(Items_.GetRoute()(Localization.StringTable.acbo(9142)).ToString())

            ' Model is added first and Session last, so the Controls collection holds Model, then
            ' the steps in JSON order, then Session.
            If Model IsNot Nothing Then
                Me.flpSteps.Controls.Add(Model)
                AddHandler Model.ItemSelected, AddressOf Model_DataChanged
            End If

            ' Each array element must be a JObject, or the loop's conversion throws
            ' InvalidCastException.
            For Each stepData As JObject In CType(Items_.GetRoute()(Localization.StringTable.acbo(9174)), IEnumerable(Of JToken))
                Dim stepPanel As New StepWizard2.StepInfoPanel()
                stepPanel.Settings = stepData
                stepPanel.Width = Me.flpSteps.Width - 17
                Me.flpSteps.Controls.Add(stepPanel)
                ' Margins are not included in the height total below, so a zero margin keeps that
                ' total equal to the stacked height.
                stepPanel.Margin = New Padding(0)
                AddHandler stepPanel.StepChanged, AddressOf StepPanel_StepChanged
            Next

            If Session IsNot Nothing Then
                Me.flpSteps.Controls.Add(Session)
                AddHandler Session.ItemSelected, AddressOf Session_DataChanged
            End If

            For Each ctl As Control In Me.flpSteps.Controls
                ' For example, Model at 30 pixels plus two steps at 40 pixels each gives an
                ' ItemsHeight of 110, so the expanded panel is 180 pixels tall.
                ItemsHeight += ctl.Height
            Next
            ' A new binding starts collapsed, showing only the header.
            Expanded = False
        End Set
    End Property

    ''' <summary>
    ''' 是否展开显示全部内容
    ''' </summary>
    Public Property Expanded As Boolean
        Get
            Return isExpanded
        End Get
        Set(value As Boolean)
            isExpanded = value
            If isExpanded Then
                ' The 70 pixels match the header band that Paint draws from y = 0 to 69.
                Me.Height = 70 + ItemsHeight
            Else
                Me.Height = 70
            End If
        End Set
    End Property

    Public Property Model As App.Widgets.ImageLinkPanel
        Get
            Return model_
        End Get
        Set(value As App.Widgets.ImageLinkPanel)
            model_ = value
        End Set
    End Property

    Public Property Session As App.Widgets.ImageLinkPanel
        Get
            Return session_
        End Get
        Set(value As App.Widgets.ImageLinkPanel)
            session_ = value
        End Set
    End Property

#Region "显示背景"

    ''' <summary>
    ''' 绘制汇总信息
    ''' </summary>
    Private Sub StepProgressPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' The header is filled only while expanded or hovered; the border is always drawn.
        If Expanded OrElse onEnterShow Then
            Using brush As SolidBrush = New SolidBrush(Color.FromArgb(235, 241, 251))
                e.Graphics.FillRectangle(brush, New Rectangle(0, 0, Me.Width - 1, 69))
            End Using
        End If
        e.Graphics.DrawRectangle(Pens.LightGray, New Rectangle(0, 0, Me.Width - 1, 69))

        Using font As Font = New Font(Localization.StringTable.acbo(5008), 9)
            ' With Math.Round's default to-even rounding, 1830 seconds gives 30.5 and then 30, and
            ' 12345 gives 12.345 and then 12.3.
            Dim timeStr As String = Math.Round(totalSeconds / 60, 0).ToString() & Localization.StringTable.acbo(9194) & Math.Round(totalKiloMeter / 1000, 1).ToString() & Localization.StringTable.acbo(21740)
            e.Graphics.DrawString(timeStr, font, Brushes.Gray, New PointF(20, 10))
        End Using

    End Sub

    ''' <summary>
    ''' 点击展开
    ''' </summary>
    Private Sub StepProgressPanel_Click(sender As Object, e As EventArgs) Handles Me.Click
        Expanded = True
        ' ReportReady carries the bound layer, which is Nothing if no report has been set.
        RaiseEvent ReportReady(Items_)
    End Sub

    Private Sub StepProgressPanel_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Me.onEnterShow = True
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' 鼠标离开
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub StepProgressPanel_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        Me.onEnterShow = False
        Me.Invalidate()
    End Sub

#End Region

    '****************************
    '*** 回调事件部分 start
    '****************************

    Private Sub StepPanel_StepChanged(e As String, enlarge As Boolean)
        RaiseEvent StepChanged(e, enlarge)
    End Sub

    ''' <summary>
    ''' Session and Model both feed the single DataChanged event, so a handler can tell the source
    ''' only from the event arguments.
    ''' </summary>
    Private Sub Session_DataChanged(e As bo.DataChangedArgs)
        RaiseEvent DataChanged(e)
    End Sub

    Private Sub Model_DataChanged(e As bo.DataChangedArgs)
        RaiseEvent DataChanged(e)
    End Sub

    '****************************
    '*** 回调事件部分 end
    '****************************

End Class
End Namespace
