' Draws a status card in one of two layouts chosen by panelType, highlights itself while hovered,
' and raises Runner with ActionName and a flag. Paint reads the private fields each time it runs:
' type 0 shows the title beside one icon, and any other type shows customer, top text, owner and
' count on three rows beside two icons. Mouse enter raises Runner with False and a click raises it
' with True.
Imports Newtonsoft.Json.Linq
Namespace Dashboard2
Partial Class StatusPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handlers receive ActionName and a Boolean that is False for hover and True for a click, so
    ''' they can tell the two apart.
    ''' </summary>
    Public Event Runner As dn.StepChangedHandler
    '服务的id
    Private serviceIds As JArray
    '类型 0 用作起点 1用作终点
    Private panelType As Integer
    '显示的标题
    Private title As String
    '服务的size 是size/foldoff(服务的数量)
    Private depthValue As Integer
    ''客户的名称 起点为发货人 终点为收货人
    Private customerName As String
    ''所属
    Private owner As String
    'top数量
    Private topText As String
    Private countValue As Integer
    Private actionNameValue As String

    Public ReadOnly Property Data As JArray
        Get
            Return serviceIds
        End Get
    End Property

    Public Property ActionName As String
        Get
            Return actionNameValue
        End Get
        Set(ByVal value As String)
            actionNameValue = value
        End Set
    End Property

    Public ReadOnly Property Depth As Integer
        Get
            Return depthValue
        End Get
    End Property

    Public ReadOnly Property FirstField As String
        Get
            If panelType = 0 Then
                Return ""
            Else
                ' Returns the text before the first comma, so "A,B" gives "A", and text with no
                ' comma is returned whole.
                Return topText.Split(New Char() {","c})(0)
            End If
        End Get
    End Property

    Public Sub New()
        ' These two calls run before InitializeComponent, so they come before the designer sets up
        ' the control.
        Runtime2.Bootstrapper.acdy()
        InitializeMyCOntrol(Me)
        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub StatusPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If panelType = 0 Then
            Using textFont As New Font(Localization.StringTable.acbo(5008), 9)
                Using linePen As New Pen(Color.FromArgb(50, Color.Gray), 3)
                    ' Both layouts draw the same rail: a 3-pixel gray line at alpha 50 of 255,
                    ' inset 3 pixels from the top and bottom.
                    e.Graphics.DrawLine(linePen, New Point(14, 3), New Point(14, Me.Height - 3))
                End Using

                e.Graphics.DrawString(title, textFont, Brushes.Gray, New PointF(30, 10))
                e.Graphics.DrawImage(Properties.Resources2.GetImage1830(), New Rectangle(5, 8, Properties.Resources2.GetImage1830().Width, Properties.Resources2.GetImage1830().Height))
            End Using
        Else
            Using textFont As New Font(Localization.StringTable.acbo(5008), 9)
                Using linePen As New Pen(Color.FromArgb(50, Color.Gray), 3)
                    e.Graphics.DrawLine(linePen, New Point(14, 3), New Point(14, Me.Height - 3))
                End Using

                e.Graphics.DrawString(customerName & Localization.StringTable.acbo(27150), textFont, Brushes.Gray, New PointF(30, 5))
                e.Graphics.DrawString(topText, textFont, Brushes.Black, New PointF(35, 25))
                e.Graphics.DrawString(owner & Localization.StringTable.acbo(27160), textFont, Brushes.Gray, New PointF(30, 45))
                ' The count sits 50 pixels from the right edge, so a 300-pixel-wide panel draws it
                ' at x=250.
                e.Graphics.DrawString(countValue.ToString() & Localization.StringTable.acbo(27170), textFont, Brushes.Gray, New PointF(Me.Width - 50, 25))
                ' The two icons at y 5 and y 43 line up with the customer row and the owner row.
                e.Graphics.DrawImage(Properties.Resources2.GetImage1800(), New Rectangle(5, 5, Properties.Resources2.GetImage1800().Width, Properties.Resources2.GetImage1800().Height))
                e.Graphics.DrawImage(Properties.Resources2.GetImage1800(), New Rectangle(5, 43, Properties.Resources2.GetImage1800().Width, Properties.Resources2.GetImage1800().Height))
            End Using
        End If
    End Sub

    Private Sub StatusPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.BackColor = Color.FromArgb(235, 241, 251)
        RaiseEvent Runner(ActionName, False)
    End Sub

    Private Sub StatusPanel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' This always restores White, so the hover color lasts only while the pointer is over the
        ' panel.
        Me.BackColor = Color.White
    End Sub

    Private Sub StatusPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent Runner(ActionName, True)
    End Sub

End Class
End Namespace
