' Stand-in for the program's hidden-string table under its other name (ib). It is the same service
' as Localization.StringTable and takes its members from it: every key gives String.Empty.
Namespace ib
    Friend Class StringTable
        Inherits Localization.StringTable
    End Class
End Namespace
