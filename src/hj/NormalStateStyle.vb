Namespace hj
    ''' <summary>
    ''' A page of the help wizard, shown in its tab area. Its content is not in the source: the
    ''' page is empty.
    ''' </summary>
    Friend Class NormalStateStyle
        Inherits Form
    End Class
End Namespace
