Namespace hg
    ''' <summary>
    ''' A page of the help wizard, shown in its tab area. Its content is not in the source: the
    ''' page is empty.
    ''' </summary>
    Friend Class PressedStateStyle
        Inherits Form
    End Class
End Namespace
