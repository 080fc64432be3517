Namespace dm
    ''' <summary>
    ''' A route was picked; its layer is ready to be shown.
    ''' </summary>
    Friend Delegate Sub CompletedHandler(ByVal route As RouteOverlay.RouteLayer)
End Namespace
