Namespace dn
    ''' <summary>
    ''' A route step was hovered (enlarge False) or clicked (enlarge True).
    ''' </summary>
    Friend Delegate Sub StepChangedHandler(ByVal name As String, ByVal enlarge As Boolean)
End Namespace
