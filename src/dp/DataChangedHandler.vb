Namespace dp
    ''' <summary>
    ''' The selected item changed.
    ''' </summary>
    Friend Delegate Sub DataChangedHandler(ByVal e As bo.DataChangedArgs)
End Namespace
