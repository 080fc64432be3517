' Edits the name and tooltip of a diagram node label in a borderless, speech-bubble-shaped window.
' A caller passes the label to SetSelectedItem, which fills the two text boxes from it, and then
' shows the dialog. OK writes both boxes back to the stored label, sets the accepted flag and
' hides the window, while Cancel and the close picture only hide it. The dialog never clears the
' accepted flag itself, so only SetAccepted resets it between uses.
Namespace EntryDialogs
Partial Friend Class EntryDialog

    Private accepted As Boolean
    Private selectedItem As Object

    Private Sub picClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.Click
        Me.Visible = False
    End Sub

    Public Function GetAccepted() As Boolean
        Return accepted
    End Function

    Public Sub SetAccepted(ByVal value As Boolean)
        accepted = value
    End Sub

    Public Function GetSelectedItem() As Diagram.Shapes.NodeLabel
        Return DirectCast(selectedItem, Diagram.Shapes.NodeLabel)
    End Function

    ''' <summary>
    ''' Keeps the label so that OK can later write the edited text back to this same stored object.
    ''' </summary>
    Public Sub SetSelectedItem(ByVal item As Diagram.Shapes.NodeLabel)
        selectedItem = item
        Me.txtName.Text = DirectCast(selectedItem, Diagram.Shapes.NodeLabel).Name
        Me.txtRemarks.Text = DirectCast(selectedItem, Diagram.Shapes.NodeLabel).GetTooltip()
    End Sub

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Private Sub EntryDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim line As System.Drawing.Drawing2D.GraphicsPath

        ' Traces the body rectangle without a 40-pixel strip at the bottom, plus a tail that drops
        ' into that strip. For a 300x200 form the body ends at y=160, and the tail runs from
        ' (120,160) down to its tip at (60,200) and back up to (80,160).
        line = New System.Drawing.Drawing2D.GraphicsPath()
        line.AddLine(New Point(0, 0), New Point(Me.Width, 0))
        line.AddLine(New Point(Me.Width, 0), New Point(Me.Width, Me.Height - 40))
        line.AddLine(New Point(CInt(Me.Width / 3 + 20), Me.Height - 40), New Point(Me.Width, Me.Height - 40))
        line.AddLine(New Point(CInt(Me.Width / 3 + 20), Me.Height - 40), New Point(CInt(Me.Width / 3 - 40), Me.Height))
        line.AddLine(New Point(CInt(Me.Width / 3 - 40), Me.Height), New Point(CInt(Me.Width / 3 - 20), Me.Height - 40))
        line.AddLine(New Point(CInt(Me.Width / 3 - 20), Me.Height - 40), New Point(0, Me.Height - 40))
        Me.Region = New Region(line)
    End Sub

    Private Sub EntryDialog_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Dim line As System.Drawing.Drawing2D.GraphicsPath

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        line = New System.Drawing.Drawing2D.GraphicsPath()
        ' Follows the same shape as the region but is pulled in one pixel on the right and bottom,
        ' since the last visible column and row are Width-1 and Height-1. The last segment adds
        ' the left edge.
        line.AddLine(New Point(0, 0), New Point(Me.Width - 1, 0))
        line.AddLine(New Point(Me.Width - 1, 0), New Point(Me.Width - 1, Me.Height - 40 - 1))
        line.AddLine(New Point(CInt(Me.Width / 3 + 20 - 1), Me.Height - 40 - 1), New Point(Me.Width - 1, Me.Height - 40 - 1))
        line.AddLine(New Point(CInt(Me.Width / 3 + 20 - 1), Me.Height - 40 - 1), New Point(CInt(Me.Width / 3 - 40), Me.Height - 1))
        line.AddLine(New Point(CInt(Me.Width / 3 - 40), Me.Height - 1), New Point(CInt(Me.Width / 3 - 20 + 1), Me.Height - 40 - 1))
        line.AddLine(New Point(CInt(Me.Width / 3 - 20 + 1), Me.Height - 40 - 1), New Point(0, Me.Height - 40 - 1))
        line.AddLine(New Point(0, 0), New Point(0, Me.Height - 40 - 1))
        e.Graphics.DrawPath(Pens.Gray, line)
        line.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DirectCast(selectedItem, Diagram.Shapes.NodeLabel).Name = Me.txtName.Text
        DirectCast(selectedItem, Diagram.Shapes.NodeLabel).SetTooltip(Me.txtRemarks.Text)
        Me.SetAccepted(True)
        Me.Visible = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Visible = False
    End Sub
End Class
End Namespace
