Namespace fo
    ''' <summary>
    ''' The text box of TextEditor.RichTextEditor (its Editor field). Every editor helper casts it to
    ''' RichTextBox or TextBoxBase, so it is a RichTextBox with nothing added.
    ''' </summary>
    Friend Class DocumentView
        Inherits RichTextBox
    End Class
End Namespace
