' Displays one entry from a JSON payload as a hoverable panel showing its name, address, level
' number and an action label. Assigning Payload fills every label and reads Type and Level at that
' moment, so both should be set before Payload. Clicking the action label raises SelectionChanged
' with the displayed name and the kind.
Imports Newtonsoft.Json.Linq
Imports cg
Imports cy
Namespace Dashboard
Friend Class InfoPanel

    Event SelectionChanged As PageEntry

    ''' <summary>
    ''' 实例化控件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

#Region "操作"

    Private Sub lblSelect_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSelect.Click

        RaiseEvent SelectionChanged(lblName.Text, Me.Type)

    End Sub
    ''' <summary>
    ''' The panel and its three hover labels share these two handlers, so the tint follows the
    ''' pointer across the child labels as well as the panel.
    ''' </summary>
    Private Sub State_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, lblName.MouseLeave, lblAddress.MouseLeave, lblSelect.MouseLeave
        Me.BackColor = Color.White
    End Sub

    Private Sub State_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, lblName.MouseEnter, lblAddress.MouseEnter, lblSelect.MouseEnter
        Me.BackColor = System.Drawing.Color.FromArgb(235, 241, 251)
    End Sub

#End Region
#Region "数据"

    Dim _payload As JObject
    ''' <summary>
    ''' 数据
    ''' </summary>
    ''' <remarks></remarks>
    Property Payload() As JObject
        Get
            Return _payload
        End Get
        Set(ByVal value As JObject)

            _payload = value

            Dim state_1 As Boolean = _payload IsNot Nothing

            ' A Nothing payload is stored, but the labels keep showing the previous entry.
            If state_1 = False Then
                Return
            End If

            ' Expects both "name" and "address" keys to be present.
            Me.lblName.Text = _payload("name").ToString
            Me.lblAddress.Text = _payload("address").ToString

            ' DELIVERY entries get a "delete" (删除) action; every other kind gets "filter" (筛选).
            Dim state As Boolean = Me.Type = ItemKind.DELIVERY

            If state = True Then
                Me.lblSelect.Text = "删除"
            Else
                Me.lblSelect.Text = "筛选"
            End If

            Me.lblIndex.Text = Level.ToString

        End Set
    End Property

    Dim _level As Integer

    Property Level() As Integer
        Get
            Return _level
        End Get
        Set(ByVal value As Integer)
            ' Only stores the value; lblIndex is refreshed on the next Payload assignment.
            _level = value
        End Set
    End Property
    ''' <summary>
    ''' 数据类型
    ''' </summary>
    ''' <remarks></remarks>
    Property Type() As ItemKind

#End Region

    Private Sub InfoPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

End Class
End Namespace
