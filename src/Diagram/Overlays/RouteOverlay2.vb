' Draws a measured route as an orange polyline over the map, labelling each segment's length and a
' running total. Callers hand it a list of geographic nodes through SetNodes, which keeps that
' same list object, and may overwrite the newest node with ReplaceLast. Render projects every node
' to screen pixels with the four-argument CoordinateConverter.Arrangement and walks the segments
' once. It gets each segment's length from the two-argument overload and sums the lengths into the
' total shown at the last node. It draws nothing until the list holds at least two nodes.
Imports System.Drawing.Drawing2D
Imports cd
Imports ce
Imports Diagram.Core

Namespace Diagram.Overlays

    Friend Class RouteOverlay2
        Inherits OverlayBase

        Public Sub New()

        End Sub
        '关联元素
        Private _List_Ele As List(Of GeoPoint)

        Public Function GetNodes() As List(Of GeoPoint)
            Return _List_Ele
        End Function

        ''' <summary>
        ''' Stores the reference, so later changes to the caller's list show on the next Render.
        ''' </summary>
        Public Sub SetNodes(value As List(Of GeoPoint))
            _List_Ele = value
        End Sub
        ''' <summary>
        ''' 替换最后一个元素
        ''' </summary>
        ''' <param name="ele">元素</param>
        Public Sub ReplaceLast(ele As GeoPoint)

            ' Only a Nothing list is skipped; an empty list gives index -1, which List(Of T)
            ' rejects with ArgumentOutOfRangeException.
            If Not GetNodes() Is Nothing Then
                GetNodes().Item(GetNodes().Count - 1) = ele
            End If
        End Sub
        Public Overrides Sub Render(g As Graphics, ele_temp As GeoPoint, zoomLevel As Integer, area As Size)
            If GetNodes() Is Nothing OrElse 2 > GetNodes().Count Then
                Exit Sub
            End If
            g.SmoothingMode = SmoothingMode.HighQuality

            ' Screen points parallel the nodes by index, so arrayPoint(i) and GetNodes()(i) always
            ' name the same node.
            Dim arrayPoint As New List(Of Point)
            For Each Ele As GeoPoint In GetNodes()
                arrayPoint.Add(CoordinateConverter.Arrangement(Ele, ele_temp, zoomLevel, area))

            Next

            ' x_line accumulates the whole route length; X_Axis holds the length of the segment
            ' just measured.
            Dim x_line As Double = 0
            Dim X_Axis As Double = 0

            Using pen_line As Pen = New Pen(Color.FromArgb(150, Color.OrangeRed), 4), label_font As New Font(ziti, 9)
                ' The loop runs once per segment, with i from 0 to Count-2; circle markers are
                ' drawn only at segment starts, so the final node carries just the total box.
                Dim intRb As Integer = arrayPoint.Count - 2
                For i As Integer = 0 To intRb
                    g.DrawLine(pen_line, arrayPoint.Item(i), arrayPoint.Item(i + 1))

                    g.FillEllipse(Brushes.White, New Rectangle(New Point(arrayPoint.Item(i).X - 4, arrayPoint.Item(i).Y - 4), New Size(8, 8)))
                    g.DrawEllipse(Pens.OrangeRed, New Rectangle(New Point(arrayPoint.Item(i).X - 4, arrayPoint.Item(i).Y - 4), New Size(8, 8)))
                    ' The first node gets only a heading box, and lengths are labelled at later
                    ' nodes. For example, with nodes A, B and C and segments of 1.234 and 2.5, A
                    ' shows the heading, B shows 1.23 and C shows the total 3.73.
                    If i = 0 Then
                        g.FillRectangle(Brushes.White, New Rectangle(arrayPoint.Item(i).X + 3, arrayPoint.Item(i).Y, 35, 20))
                        g.DrawRectangle(Pens.DarkGray, New Rectangle(arrayPoint.Item(i).X + 3, arrayPoint.Item(i).Y, 35, 20))
                        g.DrawString("长度 ", label_font, Brushes.OrangeRed, New PointF(arrayPoint.Item(i).X + 6, arrayPoint.Item(i).Y + 2))

                        ' With exactly two nodes the first segment is also the last, so the total
                        ' for that single segment is drawn here.
                        If i = arrayPoint.Count - 2 Then
                            X_Axis = CoordinateConverter.Arrangement(GetNodes().Item(i), GetNodes().Item(i + 1))
                            x_line += X_Axis
                            g.FillRectangle(Brushes.White, New Rectangle(arrayPoint.Item(i + 1).X + 3, arrayPoint.Item(i + 1).Y, 90, 20))
                            g.DrawRectangle(Pens.DarkGray, New Rectangle(arrayPoint.Item(i + 1).X + 3, arrayPoint.Item(i + 1).Y, 90, 20))
                            g.DrawString(sx + Math.Round(x_line, 2).ToString + sx1, label_font, Brushes.OrangeRed, New PointF(arrayPoint.Item(i + 1).X + 10, arrayPoint.Item(i + 1).Y + 2))
                        End If
                    Else
                        ' Labels node i with the length of the segment ending at it, then adds
                        ' that length to the running total.
                        X_Axis = CoordinateConverter.Arrangement(GetNodes().Item(i - 1), GetNodes().Item(i))
                        x_line += X_Axis
                        g.FillRectangle(Brushes.White, New Rectangle(arrayPoint.Item(i).X + 3, arrayPoint.Item(i).Y, 70, 20))
                        g.DrawRectangle(Pens.DarkGray, New Rectangle(arrayPoint.Item(i).X + 3, arrayPoint.Item(i).Y, 70, 20))
                        g.DrawString(Math.Round(X_Axis, 2).ToString + sx1, label_font, Brushes.OrangeRed, New PointF(arrayPoint.Item(i).X + 10, arrayPoint.Item(i).Y + 2))

                        ' On the last segment the final length is added, and the box at the last
                        ' node shows the rounded total between sx and sx1.
                        If i = arrayPoint.Count - 2 Then
                            X_Axis = CoordinateConverter.Arrangement(GetNodes().Item(i), GetNodes().Item(i + 1))
                            x_line += X_Axis
                            g.FillRectangle(Brushes.White, New Rectangle(arrayPoint.Item(i + 1).X + 3, arrayPoint.Item(i + 1).Y, 100, 20))
                            g.DrawRectangle(Pens.DarkGray, New Rectangle(arrayPoint.Item(i + 1).X + 3, arrayPoint.Item(i + 1).Y, 100, 20))
                            g.DrawString(sx + Math.Round(x_line, 2).ToString + sx1, label_font, Brushes.OrangeRed, New PointF(arrayPoint.Item(i + 1).X + 10, arrayPoint.Item(i + 1).Y + 2))
                        End If
                    End If

                Next

            End Using

        End Sub
    End Class

End Namespace
