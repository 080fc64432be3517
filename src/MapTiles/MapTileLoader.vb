' Fetches map tiles as bitmaps and keeps a PNG file cache of them, with one folder per endpoint
' under the configured cache path. GetTile uses the cache mode to pick a source: the cache, a
' download, or the cache with a download as fallback. A download builds a URL from format strings
' and the tile coordinates, fetches the bytes through tms, decodes them and writes the tile back
' to the cache, so later cache reads find it. Errors while loading, downloading or saving give
' Nothing or are swallowed, and are never raised to the caller.
Imports System.IO
Imports Localization

Namespace MapTiles
    Partial Class MapTileLoader
        Inherits gi.ConfigClientBase
        ''' <summary>
        ''' DownloadTile passes these format strings to String.Format with a random server index as
        ''' the only argument.
        ''' </summary>
        Shared primaryUrlFormat As Object = StringTable.acbo(43734)
        Shared secondaryUrlFormat As Object = StringTable.acbo(43824)

        Public Function GetTile(ByVal x As Integer, ByVal y As Integer, ByVal zoom As Integer, ByVal endPoint As gk.EndPoint, ByVal cacheMode As gj.CacheMode) As System.Drawing.Bitmap
            Dim result As System.Drawing.Bitmap
            Dim tile As System.Drawing.Bitmap
            ' A cache mode outside the three handled here returns Nothing without touching the
            ' cache or the network.
            If cacheMode = gj.CacheMode.ServerOnly Then
                result = DownloadTile(zoom, x, y, endPoint)
            ElseIf cacheMode = gj.CacheMode.CacheOnly Then
                result = LoadCachedTile(zoom, x, y, endPoint)
            ElseIf cacheMode = gj.CacheMode.CacheThenServer Then
                ' A download happens only on a cache miss, and a successful download also saves
                ' the tile, so the next call for the same tile is served from the cache.
                tile = LoadCachedTile(zoom, x, y, endPoint)
                If tile Is Nothing Then
                    tile = DownloadTile(zoom, x, y, endPoint)
                End If
                result = tile
            Else
                result = Nothing
            End If
            Return result
        End Function

        Public Sub PurgeCacheDirectories() '删除地图缓存
            Try
                Dim cachePath As String = My.Settings.MapCachePath
                Dim cacheDir As New IO.DirectoryInfo(cachePath)
                Dim subDirs() As IO.DirectoryInfo = cacheDir.GetDirectories()
                Dim i As Integer = 0
                While (i < subDirs.Length)
                    Dim subDir As System.IO.DirectoryInfo = subDirs(i)
                    ' Only folders named after these three endpoints are deleted, so anything else
                    ' under the cache path is kept; any exception ends the loop silently and
                    ' leaves the remaining folders in place.
                    If (subDir.Name = gk.EndPoint.Google.ToString) OrElse (subDir.Name = gk.EndPoint.GoogleChina.ToString) OrElse (subDir.Name = gk.EndPoint.Bing.ToString) Then
                        subDir.Delete(True)
                    End If
                    i += 1
                End While
            Catch ex As Exception
            End Try
        End Sub

        Private Function LoadCachedTile(ByVal zoom As Integer, ByVal x As Integer, ByVal y As Integer, ByVal endPoint As gk.EndPoint) As System.Drawing.Bitmap
            Dim result As System.Drawing.Bitmap
            Try
                Dim cachePath As String = My.Settings.MapCachePath
                If IO.Directory.Exists(cachePath & "\" & endPoint.ToString) Then
                    ' The layout is cachePath\endpoint\zoom/x/y.png, so zoom 3, x 5, y 2 becomes
                    ' ...\3/5/2.png; SaveCachedTile must build the same path for cache hits to
                    ' occur.
                    Dim tilePath As String = cachePath & "\" & endPoint.ToString & "\" & zoom.ToString & "/" & x.ToString & "/" & y.ToString & ".png"
                    If IO.File.Exists(tilePath) Then
                        ' Read through a stream, so the file is not held open while the tile is shown.
                        result = New System.Drawing.Bitmap(New MemoryStream(IO.File.ReadAllBytes(tilePath)))
                    Else
                        result = Nothing
                    End If
                Else
                    result = Nothing
                End If
            Catch ex As Exception
                result = Nothing
            End Try
            Return result
        End Function

        Private Function DownloadTile(ByVal zoom As Integer, ByVal x As Integer, ByVal y As Integer, ByVal endPoint As gk.EndPoint) As System.Drawing.Bitmap
            Dim result As System.Drawing.Bitmap
            Try
                Dim now As Date = Date.Now
                ' The generator is seeded with the current millisecond, and Next(0, 10) picks a
                ' server index from 0 to 9.
                Dim rnd As System.Random = New Random(now.Millisecond)
                Dim serverIndex As Integer = rnd.Next(0, 10)
                ' The URL stays empty for an endpoint that none of the three branches below
                ' matches.
                Dim url As String = ""
                If endPoint = gk.EndPoint.Google Then
                    url = String.Format(CStr(primaryUrlFormat), serverIndex) & StringTable.acbo(43912) & x.ToString & StringTable.acbo(43938) & y.ToString & StringTable.acbo(43948) & zoom.ToString & StringTable.acbo(43958)
                End If
                If endPoint = gk.EndPoint.Bing Then
                    url = String.Format(CStr(secondaryUrlFormat), serverIndex) & StringTable.acbo(43982) & x.ToString & StringTable.acbo(43994) & y.ToString & StringTable.acbo(44004) & zoom.ToString & StringTable.acbo(44014)
                End If
                If endPoint = gk.EndPoint.GoogleChina Then
                    ' This branch reuses the first branch's format and pieces and differs only in
                    ' the final suffix.
                    url = String.Format(CStr(primaryUrlFormat), serverIndex) & StringTable.acbo(43912) & x.ToString & StringTable.acbo(43938) & y.ToString & StringTable.acbo(43948) & zoom.ToString & StringTable.acbo(44062)
                End If
                Dim data() As Byte = tms(url)
                ' TryCast gives Nothing if the decoded image is not a Bitmap; SaveCachedTile then
                ' fails inside its own Try, and Nothing is returned.
                Dim tile As System.Drawing.Bitmap = TryCast(Image.FromStream(New MemoryStream(data)), System.Drawing.Bitmap)
                ' The save runs before returning, and its errors are swallowed, so a failed cache
                ' write does not lose the downloaded tile.
                SaveCachedTile(zoom, x, y, endPoint, tile)
                result = tile
            Catch ex As Exception
                result = Nothing
            End Try
            Return result
        End Function

        Private Sub SaveCachedTile(ByVal zoom As Integer, ByVal x As Integer, ByVal y As Integer, ByVal endPoint As gk.EndPoint, ByVal tile As System.Drawing.Bitmap)
            Try
                Dim cachePath As String = My.Settings.MapCachePath
                ' CreateDirectory also creates any missing parent folders, including the endpoint
                ' folder.
                If Not IO.Directory.Exists(cachePath & "\" & endPoint.ToString & "\" & zoom.ToString & "/" & x.ToString) Then
                    IO.Directory.CreateDirectory(cachePath & "\" & endPoint.ToString & "\" & zoom.ToString & "/" & x.ToString)
                End If
                ' File.Create overwrites an existing file at this path.
                Using file As IO.FileStream = IO.File.Create(cachePath & "\" & endPoint.ToString & "\" & zoom.ToString & "/" & x.ToString & "/" & y.ToString & ".png")
                    tile.Save(file, Imaging.ImageFormat.Png)
                End Using
            Catch ex As Exception
            End Try
        End Sub
    End Class
End Namespace
