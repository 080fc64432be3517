Namespace ch
    ''' <summary>
    ''' How RouteOverlay.RouteLayer reads and colours its route: 0 the grouped LngLatList shape
    ''' (blue, with callouts and markers), 1 legs from Start to End in green, anything else the same
    ''' legs in grey.
    ''' </summary>
    Friend Enum RouteMode
        Grouped = 0
        Highlighted = 1
        Plain = 2
    End Enum
End Namespace
