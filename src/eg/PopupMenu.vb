Namespace eg
    ''' <summary>
    ''' A borderless popup that shows one control and closes when the user clicks elsewhere.
    ''' </summary>
    Friend Class PopupMenu
        Inherits ToolStripDropDown

        Public Sub New(ByVal content As Control)
            Padding = Padding.Empty
            Items.Add(New ToolStripControlHost(content) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .Size = content.Size})
        End Sub
    End Class
End Namespace
