' Rebuilds a scrolling panel of fixed-size labels, either from the Groups dictionary or from two
' levels of child nodes under SelectedNode, depending on Mode. Each rebuild disposes the previous
' labels and the fonts they own. Bold grey labels act as group headers, and plain white labels are
' clickable items. Hovering over an item tints it, and clicking one raises Notified with the
' item's text.
Namespace GroupedLabels
Friend Class GroupedLabelPanel
    Inherits System.Windows.Forms.UserControl

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Raised only from item labels, never from headers, and it carries the label's text as shown.
    ''' </summary>
    Public Event Notified As NotifyHandler
    ''' <summary>
    ''' Read only by PopulateGroups, so it takes effect only on the next rebuild.
    ''' </summary>
    Public Property Mode As ViewMode
    Public Property Groups As Dictionary(Of String, List(Of String))
    Public Property SelectedNode As GroupNode

    ''' <summary>
    ''' Groups, SelectedNode and Mode should be set before calling this. In any other mode, the
    ''' panel is only cleared.
    ''' </summary>
    Public Sub PopulateGroups()
        '构造菜单目录

        Dim bFlag As Boolean
        Dim bEnum As Boolean
        Dim lTree As IOrderedEnumerable(Of KeyValuePair(Of String, List(Of String)))

        ' Copying the controls to an array first lets each one be disposed after Clear has
        ' detached it from the panel.
        Dim oldControls(Me.flpTable.Controls.Count - 1) As Windows.Forms.Control
        Me.flpTable.Controls.CopyTo(oldControls, 0)
        Me.flpTable.Controls.Clear()
        For Each oldCtl As Windows.Forms.Control In oldControls
            Dim oldFont As Font = oldCtl.Font
            oldCtl.Dispose()
            ' Each label was given its own new Font, which must be disposed. A font that is still
            ' the panel's own is skipped, so the shared font stays alive.
            If oldFont IsNot Me.flpTable.Font Then oldFont.Dispose()
        Next
        Me.flpTable.BackColor = Color.White
        Me.flpTable.Padding = New Padding(3)

        ' If Groups is Nothing, the panel is left empty.
        bFlag = Me.Mode = ViewMode.dictionary
        If bFlag Then
            bEnum = Me.Groups IsNot Nothing
            If bEnum Then
                ' Headers follow key order, so keys "b" and "a" give "【a" first, followed by that
                ' key's items in their list order.
                lTree = From of1 In Me.Groups Order By of1.Key
                For Each of2 As KeyValuePair(Of String, List(Of String)) In lTree
                    Dim lbl As New Windows.Forms.Label
                    lbl.BackColor = Color.LightGray
                    lbl.Width = 150
                    lbl.AutoSize = False
                    lbl.Font = New Font("宋体", 12, FontStyle.Bold)
                    lbl.Height = 30
                    lbl.Text = "【" & of2.Key
                    lbl.TextAlign = ContentAlignment.MiddleLeft
                    Me.flpTable.Controls.Add(lbl)
                    ' Pumping messages after each Add lets the panel paint labels as they are
                    ' built.
                    Windows.Forms.Application.DoEvents()

                    For Each s As String In of2.Value
                        Dim lbNew As New Windows.Forms.Label
                        lbNew.AutoSize = False
                        lbNew.BackColor = Color.White
                        lbNew.Font = New Font("宋体", 10)
                        lbNew.Width = 150
                        lbNew.Height = 30
                        lbNew.TextAlign = ContentAlignment.MiddleLeft
                        lbNew.Text = s
                        AddHandler lbNew.MouseEnter, AddressOf mvMouseEnter
                        AddHandler lbNew.MouseLeave, AddressOf mvMouseLeave
                        AddHandler lbNew.Click, AddressOf mvClickItem
                        Me.flpTable.Controls.Add(lbNew)
                        Windows.Forms.Application.DoEvents()
                    Next
                Next
            End If
            ' Returning here keeps the list-mode branch from running.
            Exit Sub
        End If

        bFlag = Me.Mode = ViewMode.list
        If bFlag Then
            bEnum = Me.SelectedNode IsNot Nothing
            If bEnum Then
                ' Each child of SelectedNode becomes a header, and each of that child's own
                ' children becomes an item. Deeper levels are not shown.
                For Each of2 As GroupNode In Me.SelectedNode.GetCollection()
                    Dim lbl As New Windows.Forms.Label
                    lbl.Text = Convert.ToString("【") & of2.GetKey()
                    lbl.BackColor = Color.LightGray
                    lbl.Width = 150
                    lbl.AutoSize = False
                    lbl.Font = New Font("宋体", 12, FontStyle.Bold)
                    lbl.Height = 30
                    lbl.TextAlign = ContentAlignment.MiddleLeft
                    Me.flpTable.Controls.Add(lbl)
                    Windows.Forms.Application.DoEvents()
                    For Each of3 As GroupNode In of2.GetCollection()
                        Dim lbNew As New Windows.Forms.Label
                        lbNew.BackColor = Color.White
                        lbNew.Font = New Font("宋体", 10)
                        lbNew.Width = 150
                        lbNew.Height = 30
                        lbNew.Text = of3.GetKey()
                        lbNew.TextAlign = ContentAlignment.MiddleLeft
                        lbNew.AutoSize = False
                        AddHandler lbNew.MouseEnter, AddressOf mvMouseEnter
                        AddHandler lbNew.MouseLeave, AddressOf mvMouseLeave
                        AddHandler lbNew.Click, AddressOf mvClickItem
                        Me.flpTable.Controls.Add(lbNew)
                        Windows.Forms.Application.DoEvents()
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler is attached only to item labels, so the sender is always a Label here.
    ''' </summary>
    Private Sub mvClickItem(ByVal lb As Object, ByVal e As System.EventArgs)
        RaiseEvent Notified(TryCast(lb, Windows.Forms.Label).Text)
    End Sub

    Private Sub mvMouseLeave(ByVal lb As Object, ByVal e As EventArgs)
        TryCast(lb, System.Windows.Forms.Label).BackColor = Color.White
    End Sub

    Private Sub mvMouseEnter(ByVal lb As Object, ByVal e As EventArgs)
        ' An alpha of 100 out of 255 blends light grey over the white background.
        TryCast(lb, System.Windows.Forms.Label).BackColor = Color.FromArgb(100, Color.LightGray)
    End Sub

End Class
End Namespace
