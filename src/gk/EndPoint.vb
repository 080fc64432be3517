Namespace gk
    ''' <summary>
    ''' The map's layer (electronic map, satellite, road network or both of the last two) and the
    ''' tile providers MapTiles.MapTileLoader builds addresses for. The name is the cache folder.
    ''' </summary>
    Friend Enum EndPoint
        电子地图 = 0
        卫星影像 = 1
        路网 = 2
        混合 = 3
        Google = 4
        GoogleChina = 5
        Bing = 6
    End Enum
End Namespace
