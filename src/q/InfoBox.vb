Imports Diagram.Core

Namespace q
    ''' <summary>
    ''' The map view. It draws the map tiles that cover the view around Center at ZoomLevel, then
    ''' its overlays in list order, then its shapes in list order, so a later item lies on top.
    ''' Tiles that can't be loaded draw as TileOverlay's placeholder.
    ''' </summary>
    Friend Class InfoBox
        Inherits UserControl

        Private ReadOnly _tiles As New Dictionary(Of String, MapView.TileOverlay)
        Private _zoomLevel As Integer
        Private _loadMapMode As gj.CacheMode = gj.CacheMode.CacheThenServer
        Private _endPoint As gk.EndPoint

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>
        ''' The map layers drawn over the tiles (routes, ranges, labels).
        ''' </summary>
        Public ReadOnly Property Overlays As New List(Of OverlayBase)

        ''' <summary>
        ''' The shapes drawn over the overlays.
        ''' </summary>
        Public ReadOnly Property Shapes As New List(Of App.Base.PaintableBase)

        Public Property Center As New cd.GeoPoint(0, 0)

        Public Property PlaceBox As Control
        Public Property PlacesBoard As m.PlacesBoard
        Public Property DirectionBoard As m.DirectionBoard

        Public Property ZoomLevel As Integer
            Get
                Return _zoomLevel
            End Get
            Set(ByVal value As Integer)
                _zoomLevel = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Where the tiles come from (cache, server or both).
        ''' </summary>
        Public Property LoadMapMode As gj.CacheMode
            Get
                Return _loadMapMode
            End Get
            Set(ByVal value As gj.CacheMode)
                _loadMapMode = value
                _tiles.Clear()
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The map layer the tiles show.
        ''' </summary>
        Public Property EndPoint As gk.EndPoint
            Get
                Return _endPoint
            End Get
            Set(ByVal value As gk.EndPoint)
                _endPoint = value
                _tiles.Clear()
                Invalidate()
            End Set
        End Property

        Private Sub InfoBox_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
            Dim view As Size = ClientSize
            Dim center As PointF = ce.CoordinateConverter.ToWorldPixel(Me.Center, ZoomLevel)
            Dim last As Integer = CInt(Math.Pow(2, ZoomLevel)) - 1
            Dim minX As Integer = Math.Max(0, CInt(Math.Floor((center.X - view.Width / 2) / 256)))
            Dim maxX As Integer = Math.Min(last, CInt(Math.Floor((center.X + view.Width / 2) / 256)))
            Dim minY As Integer = Math.Max(0, CInt(Math.Floor((center.Y - view.Height / 2) / 256)))
            Dim maxY As Integer = Math.Min(last, CInt(Math.Floor((center.Y + view.Height / 2) / 256)))
            For x As Integer = minX To maxX
                For y As Integer = minY To maxY
                    GetTile(x, y).Render(e.Graphics, Me.Center, ZoomLevel, view)
                Next
            Next
            For Each overlay As OverlayBase In Overlays
                overlay.Render(e.Graphics, Me.Center, ZoomLevel, view)
            Next
            For Each shape As App.Base.PaintableBase In Shapes
                shape.DrawSelection(e.Graphics, Me.Center, ZoomLevel, view)
            Next
        End Sub

        Private Function GetTile(ByVal x As Integer, ByVal y As Integer) As MapView.TileOverlay
            Dim key As String = ZoomLevel & "/" & x & "/" & y
            Dim tile As MapView.TileOverlay = Nothing
            If Not _tiles.TryGetValue(key, tile) Then
                tile = New MapView.TileOverlay()
                tile.X = x
                tile.Y = y
                tile.SetZoom(ZoomLevel)
                tile.DisplayMode = EndPoint
                tile.RenderStyle = LoadMapMode
                tile.BMapControl = Me
                _tiles.Add(key, tile)
            End If
            Return tile
        End Function
    End Class
End Namespace
