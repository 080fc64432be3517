' Draws one 256-pixel map tile, at tile column X and row Y, on a map control and fetches its image
' in the background. Render works out where the tile lands on screen, starts at most one load per
' call through BeginInvoke, and paints either the cached image or a grey placeholder with a
' message. Each loader fetches through MapTileLoader, stores the result under __TileLock and asks
' BMapControl to repaint. Changing RenderStyle clears the cache and flags, so the next Render
' fetches again.
Imports System.Threading
Namespace MapView
Friend Class TileOverlay
	Inherits Diagram.Core.OverlayBase

	Dim __X As Integer
	Dim __Y As Integer
	Dim __Zoom As Integer
	Dim __DisplayMode As gk.EndPoint
	Dim __RenderStyle As gj.CacheMode
	Dim __Failog As Image
	Dim __Failog_1 As Image
	Dim __Failog_2 As Image
	Dim __IsLoadding As Boolean
	Dim __IsLoadFailed As Boolean
	Dim __TileLock As New Object()

	''' <summary>
	''' After Runtime2.Bootstrapper.acdy runs, the pool's minimum worker thread count is raised to
	''' 100 and the completion-port minimum is kept, so the pool starts up to 100 workers on demand
	''' without its usual injection delay.
	''' </summary>
	Shared Sub New()
		Runtime2.Bootstrapper.acdy()
		Dim workerThreads As Integer
		Dim completionPortThreads As Integer
		ThreadPool.GetMinThreads(workerThreads, completionPortThreads)
		ThreadPool.SetMinThreads(100, completionPortThreads)
	End Sub

	Public Property X() As Integer
		Get
			Return __X
		End Get
		Set(ByVal value As Integer)
			__X = value
		End Set
	End Property
	Public Property Y() As Integer
		Get
			Return __Y
		End Get
		Set(ByVal value As Integer)
			__Y = value
		End Set
	End Property
	''' <summary>
	''' Zoom is read by the loaders when they run on a pool thread, not when Render queues them.
	''' </summary>
	Public Function GetZoom() As Integer
		Return __Zoom
	End Function
	Public Sub SetZoom(ByVal value As Integer)
		__Zoom = value
	End Sub
	''' <summary>
	''' Must be set, with its handle created, before any load finishes, because every loader calls
	''' Invoke on it.
	''' </summary>
	Public Property BMapControl As Control

	<System.ComponentModel.DefaultValue(0)> _
	Public Property DisplayMode() As gk.EndPoint
		Get
			Return __DisplayMode
		End Get
		Set(ByVal value As gk.EndPoint)
			' Cached images are kept when the mode changes, so switching back to a mode reuses its
			' earlier image.
			If __DisplayMode <> value Then
				__DisplayMode = value
			End If
		End Set
	End Property
	<System.ComponentModel.DefaultValue(2)> _
	Public Property RenderStyle As gj.CacheMode
		Get
			Return __RenderStyle
		End Get
		Set(ByVal value As gj.CacheMode)
			' Taken with the same lock the loaders use, so a load that is still running cannot
			' store an image fetched with the old style after this reset.
			SyncLock __TileLock
				If __RenderStyle <> value Then
					__RenderStyle = value
					__IsLoadding = False
					__IsLoadFailed = False
					__Failog = Nothing
					__Failog_1 = Nothing
					__Failog_2 = Nothing
				End If
			End SyncLock
		End Set
	End Property

	Public Overrides Sub Render(ByVal g As Graphics, ByVal center As cd.GeoPoint, ByVal zoom As Integer, ByVal size As Size)
		Dim centerPoint As PointF = ce.CoordinateConverter.ToWorldPixel(center, zoom)
		Dim tileOrigin As New PointF(X * 256, (Y + 1) * 256)
		' Screen X is the screen centre plus the world-pixel offset, and Y is flipped. For size
		' 800x600, centre (1000, 2000), X=3 and Y=7, the origin is (768, 2048) and pointA is (168,
		' 252).
		Dim pointA As New PointF(CInt(size.Width / 2 + (tileOrigin.X - centerPoint.X)), CInt(size.Height / 2 + (tileOrigin.Y - centerPoint.Y) * -1))
		' Contains accepts a point from -256 up to, but not including, the width or height. A tile
		' whose top-left lies there can reach the view.
		Dim rect As New Rectangle(-256, -256, size.Width + 256, size.Height + 256)
		If Not rect.Contains(New Point(CInt(pointA.X), CInt(pointA.Y))) Then
			Return
		End If

		' A load starts only when this mode's image is missing and no load is pending. After a
		' failure, __IsLoadding is set but nothing is queued, so it stays True and blocks loads
		' until RenderStyle is set again.
		If DisplayMode = gk.EndPoint.电子地图 AndAlso __Failog Is Nothing AndAlso Not __IsLoadding Then
			__IsLoadding = True
			If Not __IsLoadFailed Then
				Dim loadTask As New Action(AddressOf LoadMapTile)
				loadTask.BeginInvoke(Nothing, Nothing)
			End If
		End If
		If DisplayMode = gk.EndPoint.路网 AndAlso __Failog_2 Is Nothing AndAlso Not __IsLoadding Then
			__IsLoadding = True
			If Not __IsLoadFailed Then
				Dim loadTask As New Action(AddressOf LoadRoadTile)
				loadTask.BeginInvoke(Nothing, Nothing)
			End If
		End If
		If DisplayMode = gk.EndPoint.卫星影像 AndAlso __Failog_1 Is Nothing AndAlso Not __IsLoadding Then
			__IsLoadding = True
			If Not __IsLoadFailed Then
				Dim loadTask As New Action(AddressOf LoadSatelliteTile)
				loadTask.BeginInvoke(Nothing, Nothing)
			End If
		End If
		' Hybrid mode fetches both layers, one at a time: satellite first, then road on a later
		' Render once __IsLoadding is cleared.
		If DisplayMode = gk.EndPoint.混合 AndAlso __Failog_1 Is Nothing AndAlso Not __IsLoadding Then
			__IsLoadding = True
			If Not __IsLoadFailed Then
				Dim loadTask As New Action(AddressOf LoadSatelliteTile)
				loadTask.BeginInvoke(Nothing, Nothing)
			End If
		End If
		If DisplayMode = gk.EndPoint.混合 AndAlso __Failog_2 Is Nothing AndAlso Not __IsLoadding Then
			__IsLoadding = True
			If Not __IsLoadFailed Then
				Dim loadTask As New Action(AddressOf LoadRoadTile)
				loadTask.BeginInvoke(Nothing, Nothing)
			End If
		End If

		' The default message is shown while loading, and entry 21992 is shown once any load has
		' failed.
		Dim message As String = Localization.StringTable.acbo(21970)
		If __IsLoadFailed Then
			message = Localization.StringTable.acbo(21992)
		End If

		If DisplayMode = gk.EndPoint.电子地图 Then
			If __Failog Is Nothing Then
				g.FillRectangle(Brushes.LightGray, New RectangleF(pointA, New SizeF(256, 256)))
				g.DrawRectangle(Pens.Gray, pointA.X, pointA.Y, 256, 256)
				Using textFont As New Font(Localization.StringTable.acbo(5008), 10)
					g.DrawString(message, textFont, Brushes.Red, New PointF(pointA.X + 60, pointA.Y + 100))
				End Using
			Else
				g.DrawImage(__Failog, New RectangleF(pointA, New SizeF(256, 256)))
			End If
		End If

		If DisplayMode = gk.EndPoint.路网 Then
			If __Failog_2 Is Nothing Then
				g.FillRectangle(Brushes.LightGray, New RectangleF(pointA, New SizeF(256, 256)))
				g.DrawRectangle(Pens.Gray, pointA.X, pointA.Y, 256, 256)
				Using textFont As New Font(Localization.StringTable.acbo(5008), 10)
					g.DrawString(message, textFont, Brushes.Red, New PointF(pointA.X + 60, pointA.Y + 100))
				End Using
			Else
				g.DrawImage(__Failog_2, New RectangleF(pointA, New SizeF(256, 256)))
			End If
		End If

		If DisplayMode = gk.EndPoint.卫星影像 Then
			If __Failog_1 Is Nothing Then
				g.FillRectangle(Brushes.LightGray, New RectangleF(pointA, New SizeF(256, 256)))
				g.DrawRectangle(Pens.Gray, pointA.X, pointA.Y, 256, 256)
				Using textFont As New Font(Localization.StringTable.acbo(5008), 10)
					g.DrawString(message, textFont, Brushes.Red, New PointF(pointA.X + 60, pointA.Y + 100))
				End Using
			Else
				g.DrawImage(__Failog_1, New RectangleF(pointA, New SizeF(256, 256)))
			End If
		End If

		If DisplayMode = gk.EndPoint.混合 Then
			' The placeholder appears only while both layers are missing. Otherwise the satellite
			' image is drawn first and the road image goes over it.
			If __Failog_1 Is Nothing AndAlso __Failog_2 Is Nothing Then
				g.FillRectangle(Brushes.LightGray, New RectangleF(pointA, New SizeF(256, 256)))
				g.DrawRectangle(Pens.Gray, pointA.X, pointA.Y, 256, 256)
				Using textFont As New Font(Localization.StringTable.acbo(5008), 10)
					g.DrawString(message, textFont, Brushes.Red, New PointF(pointA.X + 60, pointA.Y + 100))
				End Using
			Else
				If __Failog_1 IsNot Nothing Then
					g.DrawImage(__Failog_1, New RectangleF(pointA, New SizeF(256, 256)))
				End If
				If __Failog_2 IsNot Nothing Then
					g.DrawImage(__Failog_2, New RectangleF(pointA, New SizeF(256, 256)))
				End If
			End If
		End If
	End Sub

	Private Sub LoadMapTile()
		Dim loader As New MapTiles.MapTileLoader()
		' This runs on a pool thread and reads X, Y and zoom when it runs, not when Render
		' queued it.
		Dim style As gj.CacheMode = RenderStyle
		Dim tile As Image = loader.GetTile(X, Y, GetZoom(), gk.EndPoint.电子地图, style)
		SyncLock __TileLock
			' A style change while fetching makes the result stale, so it is discarded without a
			' repaint. The setter has already cleared __IsLoadding.
			If __RenderStyle <> style Then
				Return
			End If
			__Failog = tile
			__IsLoadding = False
			' A Nothing result marks failure, which stops every later load for this tile, in all
			' modes.
			If __Failog Is Nothing Then
				__IsLoadFailed = True
			End If
		End SyncLock
		' Invoke runs Invalidate on the control's UI thread and blocks this pool thread until it
		' has finished.
		BMapControl.Invoke(New Action(Sub() BMapControl.Invalidate()))
	End Sub

	Private Sub LoadRoadTile()
		Dim loader As New MapTiles.MapTileLoader()
		Dim style As gj.CacheMode = RenderStyle
		Dim tile As Image = loader.GetTile(X, Y, GetZoom(), gk.EndPoint.路网, style)
		SyncLock __TileLock
			If __RenderStyle <> style Then
				Return
			End If
			__Failog_2 = tile
			__IsLoadding = False
			If __Failog_2 Is Nothing Then
				__IsLoadFailed = True
			End If
		End SyncLock
		BMapControl.Invoke(New Action(Sub() BMapControl.Invalidate()))
	End Sub

	Private Sub LoadSatelliteTile()
		Dim loader As New MapTiles.MapTileLoader()
		Dim style As gj.CacheMode = RenderStyle
		Dim tile As Image = loader.GetTile(X, Y, GetZoom(), gk.EndPoint.卫星影像, style)
		SyncLock __TileLock
			If __RenderStyle <> style Then
				Return
			End If
			__Failog_1 = tile
			__IsLoadding = False
			If __Failog_1 Is Nothing Then
				__IsLoadFailed = True
			End If
		End SyncLock
		BMapControl.Invoke(New Action(Sub() BMapControl.Invalidate()))
	End Sub

End Class
End Namespace
