Namespace gj
    ''' <summary>
    ''' Where map tiles come from: the tile server only, the disk cache only, or the cache first and
    ''' the server for what it lacks.
    ''' </summary>
    Friend Enum CacheMode
        ServerOnly = 0
        CacheOnly = 1
        CacheThenServer = 2
    End Enum
End Namespace
