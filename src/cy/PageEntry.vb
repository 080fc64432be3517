Namespace cy
    ''' <summary>
    ''' A place was picked from a places list.
    ''' </summary>
    Friend Delegate Sub PageEntry(ByVal name As String, ByVal kind As cg.ItemKind)
End Namespace
