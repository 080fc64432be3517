' Wraps a text box whose text and hint caption it exposes, and raises UpdateRequested, with no
' arguments, when the button is clicked or Enter is pressed in the text box.
Imports Inputs
Namespace AppControls
Partial Class ImageButtonPanel
    Inherits System.Windows.Forms.UserControl

    Private emptyText1 As Object = ""
    Private emptyText2 As Object = ""

    Public Event UpdateRequested As UpdateHandler

    Private Sub PngButton1_MouseClick(sender As Object, e As MouseEventArgs) Handles PngButton1.MouseClick
        RaiseEvent UpdateRequested()
    End Sub
    Public Function GetValue() As String
        Return MyTextBox1.ReadText()
    End Function
    Public Sub SetValue(ByVal e As String)
        MyTextBox1.Text = e
    End Sub
    Public Function GetCaption() As String
        Return MyTextBox1.HintText
    End Function
    Public Sub SetCaption(ByVal e As String)
        MyTextBox1.HintText = e

    End Sub
    Public Sub FocusInput()
        MyTextBox1.Focus()
    End Sub
    Private Sub MyTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyTextBox1.KeyPress

        Dim s As Boolean
        ' Keys.Enter is 13, so this matches the carriage-return character typed by the Enter key.
        s = e.KeyChar = ChrW(Keys.Enter)

        If s = False Then Return

        ' Marking the key handled stops the text box from processing the Enter character itself.
        e.Handled = True

        RaiseEvent UpdateRequested()

    End Sub

    ''' <summary>
    ''' Handlers receive no sender or arguments.
    ''' </summary>
    Friend Delegate Sub UpdateHandler()

End Class
End Namespace
