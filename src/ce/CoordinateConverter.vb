Imports cd

Namespace ce
    ''' <summary>
    ''' The map's projection. A point's world pixel is its Mercator position at a zoom level, where
    ''' the whole world is 256 * 2^zoom pixels square, X runs east from longitude -180 and Y runs
    ''' north from the bottom edge (so tile (X, Y) spans X*256 to (X+1)*256 upward, as TileOverlay
    ''' draws it). Screen points put the view's centre point in the middle of the view, with screen
    ''' Y pointing down. Distances are great-circle lengths in kilometres.
    ''' </summary>
    Friend Class CoordinateConverter
        Private Const MaxLatitude As Double = 85.0511287798
        Private Const EarthRadiusKm As Double = 6378.137

        Private Shared Sub WorldPixel(ByVal point As GeoPoint, ByVal zoom As Integer, ByRef x As Double, ByRef y As Double)
            Dim worldSize As Double = 256 * Math.Pow(2, zoom)
            Dim lat As Double = Math.Max(-MaxLatitude, Math.Min(MaxLatitude, point.Latitude()))
            Dim sinLat As Double = Math.Sin(lat * Math.PI / 180)
            x = (point.Longitude() + 180) / 360 * worldSize
            y = (0.5 + Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)) * worldSize
        End Sub

        ''' <summary>
        ''' The point's world pixel at the zoom level.
        ''' </summary>
        Public Shared Function ToWorldPixel(ByVal point As GeoPoint, ByVal zoom As Integer) As PointF
            Dim x, y As Double
            WorldPixel(point, zoom, x, y)
            Return New PointF(CSng(x), CSng(y))
        End Function

        ''' <summary>
        ''' Where the point lies in a view of the given size centred on center at the zoom level.
        ''' </summary>
        Public Shared Function ToViewPoint(ByVal point As GeoPoint, ByVal center As GeoPoint, ByVal zoom As Integer, ByVal view As Size) As Point
            Dim px, py, cx, cy As Double
            WorldPixel(point, zoom, px, py)
            WorldPixel(center, zoom, cx, cy)
            Return New Point(CInt(Math.Round(view.Width / 2 + (px - cx))), CInt(Math.Round(view.Height / 2 - (py - cy))))
        End Function

        Public Shared Function ShapePointToTempPoint(ByVal point As GeoPoint, ByVal center As GeoPoint, ByVal zoom As Integer, ByVal view As Size) As Point
            Return ToViewPoint(point, center, zoom, view)
        End Function

        Public Shared Function Arrangement(ByVal point As GeoPoint, ByVal center As GeoPoint, ByVal zoom As Integer, ByVal view As Size) As Point
            Return ToViewPoint(point, center, zoom, view)
        End Function

        ''' <summary>
        ''' The great-circle distance between two points, in kilometres.
        ''' </summary>
        Public Shared Function DistanceKm(ByVal a As GeoPoint, ByVal b As GeoPoint) As Double
            Dim lat1 As Double = a.Latitude() * Math.PI / 180
            Dim lat2 As Double = b.Latitude() * Math.PI / 180
            Dim dLat As Double = lat2 - lat1
            Dim dLng As Double = (b.Longitude() - a.Longitude()) * Math.PI / 180
            Dim h As Double = Math.Sin(dLat / 2) ^ 2 + Math.Cos(lat1) * Math.Cos(lat2) * Math.Sin(dLng / 2) ^ 2
            Return 2 * EarthRadiusKm * Math.Asin(Math.Min(1, Math.Sqrt(h)))
        End Function

        Public Shared Function Arrangement(ByVal a As GeoPoint, ByVal b As GeoPoint) As Double
            Return DistanceKm(a, b)
        End Function
    End Class
End Namespace
