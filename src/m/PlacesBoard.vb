Namespace m
    ''' <summary>
    ''' The board beside the map where found places are listed. The screen creates none yet (its
    ''' designer sets the direction board's and the map's PlacesBoard to Nothing).
    ''' </summary>
    Friend Class PlacesBoard
        Inherits UserControl
    End Class
End Namespace
