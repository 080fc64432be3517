Namespace fn
    ''' <summary>
    ''' Arguments of RichTextEditor.CurrentState, raised on each key press in the editor. A handler
    ''' may set Snippet to an RTF fragment; the editor inserts it in place of its own shortcuts.
    ''' </summary>
    Friend Class EditorEventArgs
        Inherits EventArgs

        Public ReadOnly KeyArgs As KeyEventArgs
        Public Snippet As String

        Public Sub New(ByVal e As KeyEventArgs)
            KeyArgs = e
        End Sub

        Public Function GetSnippet() As String
            Return Snippet
        End Function
    End Class
End Namespace
