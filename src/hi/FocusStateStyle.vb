Namespace hi
    ''' <summary>
    ''' A page of the help wizard, shown in its tab area. Its content is not in the source: the
    ''' page is empty.
    ''' </summary>
    Friend Class FocusStateStyle
        Inherits Form
    End Class
End Namespace
