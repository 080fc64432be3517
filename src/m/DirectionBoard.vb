Namespace m
    ''' <summary>
    ''' The route panel above the freight-query form. It is tied to the map it shows routes on and
    ''' keeps the route's start (CachedRoute), its end (SelectedItem) and the last figure found
    ''' (LastResult), which the screen copies into its origin, destination and quantity boxes.
    ''' </summary>
    Friend Class DirectionBoard
        Inherits UserControl

        Public Property MapControl As q.InfoBox
        Public Property RouteTitle As Control
        Public Property BPlacesBoard As PlacesBoard

        Public Property CachedRoute As String = ""
        Public Property SelectedItem As String = ""
        Public Property LastResult As String = ""
    End Class
End Namespace
