Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq

Public Class MapTests
    ' Paints the map view into a bitmap through its own Paint handler.
    Private Shared Function Draw(ByVal box As q.InfoBox) As Bitmap
        Dim bmp As New Bitmap(box.Width, box.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            Dim onPaint As MethodInfo = GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance)
            onPaint.Invoke(box, New Object() {New PaintEventArgs(g, New Rectangle(Point.Empty, box.Size))})
        End Using
        Return bmp
    End Function

    Private Shared Function NewMap(ByVal center As cd.GeoPoint, ByVal zoom As Integer) As q.InfoBox
        Dim box As New q.InfoBox()
        box.Size = New Size(300, 200)
        box.Center = center
        box.ZoomLevel = zoom
        box.LoadMapMode = gj.CacheMode.CacheOnly
        Return box
    End Function

    ' A "lng,lat" route from the view's centre eastward, drawn as legs (RouteLayer Type 1 and 2).
    Private Shared Function EastwardRoute(ByVal mode As ch.RouteMode) As RouteOverlay.RouteLayer
        Dim layer As New RouteOverlay.RouteLayer()
        layer.Type = mode
        layer.SetRoute(JObject.Parse("{""Points"":[{""Start"":{""Lng"":""116.4"",""Lat"":""39.9""},""LngLatArray"":""116.45,39.9"",""End"":{""Lng"":""116.5"",""Lat"":""39.9""}}]}"))
        Return layer
    End Function

    <Fact>
    Public Sub ScreenPointsFollowTheProjection()
        Dim center As New cd.GeoPoint(116.4, 39.9)
        Dim view As New Size(300, 200)
        Assert.Equal(New Point(150, 100), ce.CoordinateConverter.ToViewPoint(center, center, 7, view))
        ' One tile (256 px) at zoom 7 spans 360 / 2^7 degrees of longitude.
        Assert.Equal(New Point(406, 100), ce.CoordinateConverter.ToViewPoint(New cd.GeoPoint(116.4 + 360 / 128, 39.9), center, 7, view))
        ' North is up on the screen, while world Y grows northward from the world's bottom edge.
        Assert.True(ce.CoordinateConverter.ToViewPoint(New cd.GeoPoint(116.4, 41.0), center, 7, view).Y < 100)
        Assert.Equal(New PointF(256, 256), ce.CoordinateConverter.ToWorldPixel(New cd.GeoPoint(0, 0), 1))
        Assert.True(ce.CoordinateConverter.ToWorldPixel(New cd.GeoPoint(0, 40), 1).Y > 256)
    End Sub

    <Fact>
    Public Sub DistanceIsGreatCircleKilometres()
        Assert.InRange(ce.CoordinateConverter.DistanceKm(New cd.GeoPoint(0, 0), New cd.GeoPoint(1, 0)), 111.31, 111.33)
        ' Beijing to Shanghai.
        Assert.InRange(ce.CoordinateConverter.DistanceKm(New cd.GeoPoint(116.404, 39.915), New cd.GeoPoint(121.473, 31.23)), 1060, 1080)
    End Sub

    <Fact>
    Public Sub MapDrawsCachedTilesAndPlaceholdersForTheRest()
        Dim cache As String = Path.Combine(Path.GetTempPath(), "maptiles-" & Guid.NewGuid().ToString("N"))
        Dim saved As String = My.MySettingsProperty.Settings.MapCachePath
        My.MySettingsProperty.Settings.MapCachePath = cache
        ' The loader's layout: <cache>\<layer>\<zoom>/<x>/<y>.png. Tile (4,4) at zoom 3 is the one
        ' north-east of longitude 0, latitude 0.
        Dim tileDir As String = cache & "\" & gk.EndPoint.电子地图.ToString & "\" & "3" & "/" & "4"
        Directory.CreateDirectory(tileDir)
        Using red As New Bitmap(256, 256)
            Using g As Graphics = Graphics.FromImage(red)
                g.Clear(Color.Red)
            End Using
            Using stream As FileStream = File.Create(tileDir & "/" & "4" & ".png")
                red.Save(stream, ImageFormat.Png)
            End Using
        End Using

        Try
            Dim box As q.InfoBox = NewMap(New cd.GeoPoint(0, 0), 3)
            Dim bmp As Bitmap = Draw(box)
            ' Tiles load in the background; repaint until the cached one arrives.
            For i As Integer = 1 To 50
                If bmp.GetPixel(200, 50).ToArgb() = Color.Red.ToArgb() Then Exit For
                Threading.Thread.Sleep(100)
                bmp = Draw(box)
            Next
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(200, 50).ToArgb())
            ' The tile south-west of the centre is not cached, so it shows the placeholder.
            Assert.Equal(Color.LightGray.ToArgb(), bmp.GetPixel(100, 150).ToArgb())
        Finally
            My.MySettingsProperty.Settings.MapCachePath = saved
            Directory.Delete(cache, True)
        End Try
    End Sub

    <Fact>
    Public Sub OverlaysAndShapesDrawInListOrder()
        Dim box As q.InfoBox = NewMap(New cd.GeoPoint(116.4, 39.9), 10)
        box.Overlays.Add(EastwardRoute(ch.RouteMode.Highlighted))
        box.Overlays.Add(EastwardRoute(ch.RouteMode.Plain))
        ' The legs run east from the centre (150,100); the later grey layer covers the green one.
        Dim top As Color = Draw(box).GetPixel(170, 100)
        Assert.True(top.R > 100 AndAlso top.B > 100, top.ToString())

        box.Overlays.Reverse()
        top = Draw(box).GetPixel(170, 100)
        Assert.True(top.G > 100 AndAlso top.R < 50 AndAlso top.B < 50, top.ToString())

        ' Shapes come after every overlay: a blue polyline along the same leg lies on top.
        Dim line As New App.Rendering.Polylines.PolylinePainter()
        line.PathElements = New List(Of cd.GeoPoint) From {New cd.GeoPoint(116.4, 39.9), New cd.GeoPoint(116.5, 39.9)}
        box.Shapes.Add(line)
        top = Draw(box).GetPixel(170, 100)
        Assert.True(top.B > top.G, top.ToString())
    End Sub
End Class
