' Draws a route held as JSON onto a map view as a GDI+ overlay, plus an optional extra polyline
' kept as a plain point string. Callers store the data through SetRoute and SetRouteName and pick
' a layout through Type. Render reads these inputs on every call and draws nothing until a route
' is set. Each point goes from geographic coordinates to a view pixel through
' CoordinateConverter.ToViewPoint, using the param, scale and view size passed to Render. Each
' segment is tested against the view rectangle before drawing, and the route is painted first and
' the extra polyline last, so the red line lies on top.
Imports Newtonsoft.Json.Linq

Namespace RouteOverlay
    ''' <summary>
    ''' Overlay that keeps no drawing state between calls beyond the two stored inputs and Type, so
    ''' all geometry is rebuilt from them on each Render.
    ''' </summary>
    Friend Class RouteLayer
        Inherits Diagram.Core.OverlayBase

        ''' <summary>
        ''' Parsed route object whose expected shape depends on Type: a nested LngLatList/Points
        ''' structure for 0, a top-level Points array otherwise. Nothing here means Render returns
        ''' before drawing anything.
        ''' </summary>
        Private JsonData As JObject
        ''' <summary>
        ''' Point string in the form "a,b;a,b;..." drawn as a red polyline over the route; despite
        ''' the accessor names it holds coordinates, not a name.
        ''' </summary>
        Private JsonList As String

        ''' <summary>
        ''' Selects the JSON layout and colour Render uses: value 0, value 1, or any other value,
        ''' each branch reading different keys.
        ''' </summary>
        Public Property [Type] As ch.RouteMode

        Public Function GetRoute() As JObject
            Return JsonData
        End Function

        ''' <summary>
        ''' Stores the object by reference; the next Render call uses it, and passing Nothing stops
        ''' the overlay from drawing.
        ''' </summary>
        Public Sub SetRoute(e As JObject)
            JsonData = e
        End Sub

        Public Function GetRouteName() As String
            Return JsonList
        End Function

        ''' <summary>
        ''' Passing Nothing skips the red polyline; an empty string also draws nothing, since its
        ''' single entry yields no segments.
        ''' </summary>
        Public Sub SetRouteName(e As String)
            JsonList = e
        End Sub

        ''' <summary>
        ''' Draws the current route into g. The param, scale and SpaceRect values are handed
        ''' unchanged to every ToViewPoint call, and SpaceRect also sizes the visibility rectangle
        ''' at origin (0,0). A malformed number in the JSON or the point strings makes Double.Parse
        ''' or Integer.Parse throw, which ends the drawing partway.
        ''' </summary>
        Public Overrides Sub Render(g As Graphics, param As cd.GeoPoint, scale As Integer, SpaceRect As Size)
            If GetRoute() Is Nothing Then
                Exit Sub
            End If
            ' Antialiasing applies to every line, path and image drawn afterwards on this
            ' Graphics, and the setting stays in place after Render returns.
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            Dim DrawPoint1 As Point = Nothing
            Dim DrawPoint2 As Point = Nothing
            Dim stParam As cd.GeoPoint '起点
            Dim enParam As cd.GeoPoint '终点

            If [Type] = 0 Then
                Using Pen As New Pen(Color.FromArgb(250, Color.Blue), 6)
                    With Pen
                        .StartCap = Drawing2D.LineCap.Round
                        .EndCap = Drawing2D.LineCap.Round
                        .LineJoin = Drawing2D.LineJoin.Round

                        ' Type 0 layout: route.LngLatList[0].Points is an array of groups, each a
                        ' JArray whose first element carries the group's shared fields; only the
                        ' first LngLatList entry is ever read.
                        For Each LngLatList As JArray In GetRoute().Item("LngLatList").Item(0).Item("Points")
                            ' Groups whose first element has RunType "CAR" get a plain gray line
                            ' with no label or icons; every other group gets the blue line, the
                            ' callout and the end icons.
                            If LngLatList(0).Item("RunType").ToString = "CAR" Then
                                Using Pen2 As New Pen(Color.FromArgb(250, Color.Gray), 6)
                                    With Pen2
                                        .StartCap = Drawing2D.LineCap.Round
                                        .EndCap = Drawing2D.LineCap.Round
                                        .LineJoin = Drawing2D.LineJoin.Round
                                        ' Points are separated by ';' and each holds two
                                        ' comma-separated numbers, the first becoming the
                                        ' GeoPoint's first argument. A trailing ';' leaves an
                                        ' empty entry that Double.Parse rejects.
                                        Dim arguStr As String() = LngLatList(0).Item("LngLatArray").ToString.Split(";") '点串
                                        ' Walks segments from the last point back to the first,
                                        ' where i pairs point i-1 with point i. So n points give
                                        ' n-1 segments and a single point gives none.
                                        For i As Integer = arguStr.Length - 1 To 1 Step -1
                                            '遍历线段
                                            stParam = New cd.GeoPoint(Double.Parse(arguStr(i - 1).Split(",")(0)), Double.Parse(arguStr(i - 1).Split(",")(1)))
                                            enParam = New cd.GeoPoint(Double.Parse(arguStr(i).Split(",")(0)), Double.Parse(arguStr(i).Split(",")(1)))
                                            DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect)
                                            DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                                            Dim rect As Rectangle = New Rectangle(New Point(0, 0), SpaceRect)
                                            ' A segment is drawn when at least one endpoint falls
                                            ' inside the view; one that crosses the view with both
                                            ' ends outside is skipped.
                                            If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                                '在范围内
                                                g.DrawLine(Pen2, DrawPoint1, DrawPoint2)
                                            End If
                                        Next
                                    End With
                                End Using
                            Else
                                ' Label data comes from the group's first element, except kj,
                                ' which joins the MainRider.Lookadd value of every element in the
                                ' group.
                                Dim kj As String = ""
                                Dim JL As Double = 0
                                Dim Cstrue As Integer = 0
                                Dim CarCtn As String = ""
                                JL = Double.Parse(LngLatList(0).Item("TravelDist").ToString)
                                ' Must parse as an integer; 0 selects one icon bitmap and any
                                ' other value selects the other.
                                Cstrue = Integer.Parse(LngLatList(0).Item("MainRider").Item("RunType").ToString)
                                CarCtn = LngLatList(0).Item("MainRider").Item("CarCtn").ToString
                                For Each arg As JObject In LngLatList
                                    kj = kj + arg.Item("MainRider").Item("Lookadd").ToString + ";"
                                Next
                                ' Removes the separator left after the last value, e.g. "A;B;"
                                ' becomes "A;B".
                                kj = kj.TrimEnd(";"c)

                                '确认坐标点,获得线段开始坐标和结尾坐标
                                Dim ArgumentStr As String() = LngLatList(0).Item("LngLatArray").ToString.Split(";") '点串
                                ' Same reverse walk as the gray branch. Here i = 1 is the segment
                                ' that starts at the group's first point, and i = Length-1 is the
                                ' segment that ends at its last point; the marker checks below
                                ' rely on this.
                                For i As Integer = ArgumentStr.Length - 1 To 1 Step -1 '从结尾坐标向起始坐标查找
                                    '遍历线段
                                    stParam = New cd.GeoPoint(Double.Parse(ArgumentStr(i - 1).Split(",")(0)), Double.Parse(ArgumentStr(i - 1).Split(",")(1)))
                                    enParam = New cd.GeoPoint(Double.Parse(ArgumentStr(i).Split(",")(0)), Double.Parse(ArgumentStr(i).Split(",")(1)))

                                    DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect)
                                    DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                                    Dim rect = New Rectangle(New Point(0, 0), SpaceRect)
                                    If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                        '在范围内
                                        g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                                    End If

                                    ' At i = 1, DrawPoint1 is the group's first point, so the
                                    ' callout and start icon sit there. These markers and the end
                                    ' icon skip the view rectangle test, so they are drawn even
                                    ' when the point lies outside the view.
                                    If i = 1 Then
                                        Using font As New Font("微软雅黑", 8)
                                            ' Text is CarCtn, then the joined Lookadd values, then
                                            ' TravelDist divided by 60 and rounded. Math.Round on
                                            ' a Double rounds halves to even, so 150 gives 2.5 and
                                            ' then 2, while 210 gives 3.5 and then 4.
                                            Dim texts As String = CarCtn + "" + kj + "  " + Math.Round(JL / 60, 0).ToString + "分钟"
                                            ' The callout box below is sized from this
                                            ' measurement, taken with the size 8 font.
                                            Dim size As Size = TextRenderer.MeasureText(texts, font)
                                            '标记显示
                                            Dim brush As Brush = Brushes.Wheat

                                            Dim path = New Drawing2D.GraphicsPath()
                                            ' Callout outline is a box whose bottom edge sits 25
                                            ' px above the point, 10 px wider and taller than the
                                            ' text, with a notch pointing down to 15 px above the
                                            ' point. For point (100,200) and text 60x14, the box
                                            ' spans x 65 to 135 and y 151 to 175, and the tip is
                                            ' at (100,185). The Double results of "/" are narrowed
                                            ' to Integer for each Point.
                                            path.AddPolygon(New Point() {New Point(DrawPoint1.X - size.Width / 2 - 5, DrawPoint1.Y - 25), New Point(DrawPoint1.X - size.Width / 2 - 5, DrawPoint1.Y - 25 - size.Height - 10), New Point(DrawPoint1.X + size.Width / 2 + 5, DrawPoint1.Y - 25 - size.Height - 10),
                                                                    New Point(DrawPoint1.X + size.Width / 2 + 5, DrawPoint1.Y - 25), New Point(DrawPoint1.X + 8, DrawPoint1.Y - 25), New Point(DrawPoint1.X, DrawPoint1.Y - 15), New Point(DrawPoint1.X - 8, DrawPoint1.Y - 25)})

                                            g.FillPath(brush, path)
                                            ' Stock pen and brush from the shared Pens and Brushes
                                            ' classes, so only the path is disposed here.
                                            Dim p As Pen = Pens.LightGray
                                            g.DrawPath(p, path)
                                            path.Dispose()

                                            Using labelFont As New Font("微软雅黑", 9)
                                                ' Text origin is half the measured width left of the
                                                ' point and the text height plus 30 px above it,
                                                ' which places it inside the box; for the example
                                                ' above that is (70,156).
                                                g.DrawString(texts, labelFont, Brushes.Black, New PointF(DrawPoint1.X - size.Width / 2, DrawPoint1.Y - size.Height - 25 - 5))
                                            End Using

                                            Dim StartPoint As Bitmap
                                            If Cstrue = 0 Then
                                                StartPoint = Properties.Resources2.GetImage1750()
                                            Else
                                                StartPoint = Properties.Resources2.GetImage1772()
                                            End If
                                            ' Icon is centred on the group's first point at the
                                            ' bitmap's own size.
                                            g.DrawImage(StartPoint, New Rectangle(DrawPoint1.X - StartPoint.Width / 2, DrawPoint1.Y - StartPoint.Height / 2, StartPoint.Width, StartPoint.Height))
                                        End Using
                                    End If
                                    ' The last segment's DrawPoint2 is the group's last point.
                                    ' With exactly two points, i = 1 is also this index, so both
                                    ' icons are drawn in the same pass.
                                    If i = ArgumentStr.Length - 1 Then
                                        Dim EndPoint As Bitmap
                                        If Cstrue = 0 Then
                                            EndPoint = Properties.Resources2.GetImage1750()
                                        Else
                                            EndPoint = Properties.Resources2.GetImage1772()
                                        End If
                                        g.DrawImage(EndPoint, New Rectangle(DrawPoint2.X - EndPoint.Width / 2, DrawPoint2.Y - EndPoint.Height / 2, EndPoint.Width, EndPoint.Height))
                                    End If
                                Next
                            End If
                        Next
                    End With
                End Using
            ElseIf [Type] = 1 Then
                Using Pen As New Pen(Color.FromArgb(250, Color.Green), 6)
                    With Pen
                        .StartCap = Drawing2D.LineCap.Round
                        .EndCap = Drawing2D.LineCap.Round
                        .LineJoin = Drawing2D.LineJoin.Round
                        ' Type 1 layout: route.Points is an array of objects, each with Start and
                        ' End Lng/Lat fields and a LngLatArray string of the points between them.
                        For Each LngLatList As JObject In GetRoute().Item("Points")
                            stParam = New cd.GeoPoint(Double.Parse(LngLatList.Item("Start").Item("Lng").ToString), Double.Parse(LngLatList.Item("Start").Item("Lat").ToString))
                            DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect) '起点
                            Dim arguStr As String() = LngLatList.Item("LngLatArray").ToString.Split(";") '点串
                            ' Index 0 joins Start to the first listed point, and each later index
                            ' joins the previous listed point to the current one. So n listed
                            ' points give n segments before the closing one to End.
                            For i As Integer = 0 To arguStr.Length - 1
                                '遍历线段
                                If i = 0 Then
                                    enParam = New cd.GeoPoint(Double.Parse(arguStr(i).Split(",")(0)), Double.Parse(arguStr(i).Split(",")(1)))
                                    DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                                    Dim rect = New Rectangle(New Point(0, 0), SpaceRect)
                                    If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                        '在范围内
                                        g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                                    End If
                                Else
                                    stParam = New cd.GeoPoint(Double.Parse(arguStr(i - 1).Split(",")(0)), Double.Parse(arguStr(i - 1).Split(",")(1)))
                                    enParam = New cd.GeoPoint(Double.Parse(arguStr(i).Split(",")(0)), Double.Parse(arguStr(i).Split(",")(1)))
                                    DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect)
                                    DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                                    Dim rect = New Rectangle(New Point(0, 0), SpaceRect)
                                    If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                        '在范围内
                                        g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                                    End If
                                End If
                            Next
                            ' After the loop, DrawPoint2 holds the last listed point in view
                            ' coordinates, and it is reused as the start of the closing segment
                            ' instead of converting that point again. An empty LngLatArray makes
                            ' Double.Parse throw at index 0 before this line is reached.
                            DrawPoint1 = DrawPoint2
                            enParam = New cd.GeoPoint(Double.Parse(LngLatList.Item("End").Item("Lng").ToString), Double.Parse(LngLatList.Item("End").Item("Lat").ToString))
                            DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect) '终点
                            Dim st = New Rectangle(New Point(0, 0), SpaceRect)
                            If st.Contains(DrawPoint1) OrElse st.Contains(DrawPoint2) Then
                                '在范围内
                                g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                            End If
                        Next
                    End With
                End Using
            Else
                ' Any Type other than 0 or 1 draws the same Start, listed points, End layout as
                ' value 1, only in gray.
                Using Pen As New Pen(Color.FromArgb(250, Color.Gray), 6)
                    With Pen
                        .StartCap = Drawing2D.LineCap.Round
                        .EndCap = Drawing2D.LineCap.Round
                        .LineJoin = Drawing2D.LineJoin.Round
                        For Each LngLatList As JObject In GetRoute().Item("Points")
                            stParam = New cd.GeoPoint(Double.Parse(LngLatList.Item("Start").Item("Lng").ToString), Double.Parse(LngLatList.Item("Start").Item("Lat").ToString))
                            DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect) '起点
                            Dim arguStr As String() = LngLatList.Item("LngLatArray").ToString.Split(";") '点串
                            For i As Integer = 0 To arguStr.Length - 1
                                '遍历线段
                                If i = 0 Then
                                    enParam = New cd.GeoPoint(Double.Parse(arguStr(i).Split(",")(0)), Double.Parse(arguStr(i).Split(",")(1)))
                                    DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                                    Dim rect = New Rectangle(New Point(0, 0), SpaceRect)
                                    If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                        '在范围内
                                        g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                                    End If
                                Else
                                    stParam = New cd.GeoPoint(Double.Parse(arguStr(i - 1).Split(",")(0)), Double.Parse(arguStr(i - 1).Split(",")(1)))
                                    enParam = New cd.GeoPoint(Double.Parse(arguStr(i).Split(",")(0)), Double.Parse(arguStr(i).Split(",")(1)))
                                    DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect)
                                    DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                                    Dim rect = New Rectangle(New Point(0, 0), SpaceRect)
                                    If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                        '在范围内
                                        g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                                    End If
                                End If
                            Next
                            DrawPoint1 = DrawPoint2
                            enParam = New cd.GeoPoint(Double.Parse(LngLatList.Item("End").Item("Lng").ToString), Double.Parse(LngLatList.Item("End").Item("Lat").ToString))
                            DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect) '终点
                            Dim st = New Rectangle(New Point(0, 0), SpaceRect)
                            If st.Contains(DrawPoint1) OrElse st.Contains(DrawPoint2) Then
                                '在范围内
                                g.DrawLine(Pen, DrawPoint1, DrawPoint2)
                            End If
                        Next
                    End With
                End Using
            End If

            ' Drawn after the route, so the red polyline appears above it. It uses the same
            ' reverse segment walk and view test as the Type 0 groups.
            If GetRouteName() IsNot Nothing Then
                Using Pen5 As New Pen(Color.FromArgb(250, Color.Red), 6)
                    With Pen5
                        .StartCap = Drawing2D.LineCap.Round
                        .EndCap = Drawing2D.LineCap.Round
                        .LineJoin = Drawing2D.LineJoin.Round
                        Dim ArgumentStr As String() = GetRouteName().Split(";") '点串
                        For i As Int32 = ArgumentStr.Length - 1 To 1 Step -1 '从结尾坐标向起始坐标查找
                            '遍历线段
                            stParam = New cd.GeoPoint(Double.Parse(ArgumentStr(i - 1).Split(",")(0)), Double.Parse(ArgumentStr(i - 1).Split(",")(1)))
                            enParam = New cd.GeoPoint(Double.Parse(ArgumentStr(i).Split(",")(0)), Double.Parse(ArgumentStr(i).Split(",")(1)))

                            DrawPoint1 = ce.CoordinateConverter.ToViewPoint(stParam, param, scale, SpaceRect)
                            DrawPoint2 = ce.CoordinateConverter.ToViewPoint(enParam, param, scale, SpaceRect)
                            Dim rect As Rectangle = New Rectangle(New Point(0, 0), SpaceRect)
                            If rect.Contains(DrawPoint1) OrElse rect.Contains(DrawPoint2) Then
                                '在范围内
                                g.DrawLine(Pen5, DrawPoint1, DrawPoint2)
                            End If
                        Next
                    End With
                End Using
            End If
        End Sub
    End Class
End Namespace
