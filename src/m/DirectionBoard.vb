Namespace m
    ''' <summary>
    ''' The route panel above the freight-query form, tied to the map it shows routes on. It keeps
    ''' the route's cached text, the selected item and the last result, which the screen's
    ''' RefreshViews copies into its text boxes 2, 4 and 5. The route query that fills them is not
    ''' in the source, so they stay empty.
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
