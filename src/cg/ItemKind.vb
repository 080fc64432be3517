Namespace cg
    ''' <summary>
    ''' The kind of a listed item: a folder or file row of the route panels, or a business or
    ''' delivery place of the places lists.
    ''' </summary>
    Friend Enum ItemKind
        Folder = 0
        File = 1
        BUSINESS = 2
        DELIVERY = 3
    End Enum
End Namespace
