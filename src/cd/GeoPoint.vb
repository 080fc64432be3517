Namespace cd
    ''' <summary>
    ''' A geographic point: longitude and latitude in degrees.
    ''' </summary>
    Friend Class GeoPoint
        Private ReadOnly _lng As Double
        Private ReadOnly _lat As Double

        Public Sub New(ByVal lng As Double, ByVal lat As Double)
            _lng = lng
            _lat = lat
        End Sub

        ''' <summary>
        ''' Longitude (the map's X).
        ''' </summary>
        Public Function Longitude() As Double
            Return _lng
        End Function

        ''' <summary>
        ''' Latitude (the map's Y).
        ''' </summary>
        Public Function Latitude() As Double
            Return _lat
        End Function
    End Class
End Namespace
