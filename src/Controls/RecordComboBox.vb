' Provides a drop-down-list combo box that paints its own entries, either as a thumbnail square
' followed by the entry's text or as text alone. The constructor links a RecordList to the
' control's Items and wires up the draw and measure events. DrawItem reads the record at the
' painted index back through Records. It picks the layout from the custom-draw flag, which
' SetUseCustomDraw can change.
Namespace Controls
Class RecordComboBox
    Inherits System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Hidden from designer serialization so the form designer does not write into generated code
    ''' the list that the constructor creates and links to Items.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Records() As Lists.RecordList(Of Models.Record)

    ''' <summary>
    ''' Read at each paint: true, the default set in the constructor, draws the thumbnail before the
    ''' text, and false draws only the text.
    ''' </summary>
    Private _useCustomDraw As Boolean

    Public Function GetUseCustomDraw() As Boolean
        Return _useCustomDraw
    End Function

    Public Sub SetUseCustomDraw(ByVal value As Boolean)
        _useCustomDraw = value
    End Sub

    Public Sub New()
        MyBase.New()
        _useCustomDraw = True
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable
        AddHandler Me.DrawItem, AddressOf Me_DrawItem
        AddHandler Me.MeasureItem, AddressOf Me_MeasureItem
        ' Records is made here, once the ComboBox's Items exist (a base constructor can create the
        ' control collection before them). It wraps this control's Items, so both always hold
        ' the same entries.
        Records = New Lists.RecordList(Of Models.Record)

        Records.SetItems(Me.Items)
        Records.AddItemsChangedHandler(New EventHandler(AddressOf ItemChanged))
    End Sub
    Protected Overrides Function CreateControlsInstance() As System.Windows.Forms.Control.ControlCollection
        Return MyBase.CreateControlsInstance()
    End Function
    Private Sub ItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Me_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        Dim gg As Graphics = Me.CreateGraphics
        gg.Dispose()
    End Sub

    Private Sub Me_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim isSeclect As Boolean

        e.DrawBackground()


        Dim bolRes1 As Boolean
        ' An index of -1 means there is no item to paint, as with an empty selection, so only the
        ' background and focus rectangle are drawn.
        bolRes1 = e.Index <> -1

        '下拉状态
        If bolRes1 Then

            Dim de = Records(e.Index)

            isSeclect = _useCustomDraw

            If isSeclect Then
                ' The thumbnail is scaled to a square ItemHeight wide at the item's left edge.
                ' With ItemHeight 16 and bounds X 0, the image covers 0 to 16 and the text
                ' rectangle below starts at X 16.
                e.Graphics.DrawImage(de.GetThumbnail(), e.Bounds.X, e.Bounds.Y, Me.ItemHeight, Me.ItemHeight)

                e.Graphics.DrawString(Records(e.Index).Value.ToString, Me.Font, Brushes.Black, New RectangleF(e.Bounds.X + Me.ItemHeight, e.Bounds.Y, Me.DropDownWidth, Me.ItemHeight))

            Else
                e.Graphics.DrawString(Records(e.Index).Value.ToString, Me.Font, Brushes.Black, New RectangleF(e.Bounds.X, e.Bounds.Y, Me.DropDownWidth, Me.ItemHeight))

            End If
        End If

        e.DrawFocusRectangle()
    End Sub
End Class
End Namespace
