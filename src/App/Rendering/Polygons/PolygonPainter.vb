' Draws a selection shape from PolygonElements after converting each geographic point to a screen
' point. Two points draw a single line, and three or more draw a translucent fill under a 4-pixel
' outline. AddPolygonElement replaces the list's last point rather than appending one.
Imports System.Drawing.Drawing2D
Imports App.Base
Imports cd
Imports ce

Namespace App.Rendering.Polygons
Class PolygonPainter
    Inherits PaintableBase
    Public Property PolygonElements As List(Of GeoPoint)

    Public Sub AddPolygonElement(value As GeoPoint)
        If PolygonElements Is Nothing Then Exit Sub
        ' Overwrites the final entry, so the list keeps its count.
        PolygonElements(PolygonElements.Count - 1) = value
    End Sub

    Public Overrides Sub DrawSelection(g As Graphics, t As GeoPoint, scale As Integer, startPoint As Size)

        ' The loop body runs once and the trailing Exit While leaves it; the Exit Sub calls leave
        ' early for a null list or fewer than two points.
        While True

            If PolygonElements Is Nothing Then Exit Sub
            If PolygonElements.Count >= 2 Then

            Else
                Exit Sub
            End If

            g.SmoothingMode = SmoothingMode.HighQuality

            Dim points As New List(Of Point)
            For Each item As GeoPoint In PolygonElements
                points.Add(CoordinateConverter.ShapePointToTempPoint(item, t, scale, startPoint))
            Next

            Using myPen As New Pen(Color.FromArgb(150, Color.Blue), 4)
                If PolygonElements.Count = 2 Then
                    g.DrawLine(myPen, points(0), points(1))
                Else
                    Using brush As SolidBrush = New SolidBrush(Color.FromArgb(30, Color.Blue))
                        g.FillPolygon(brush, points.ToArray)
                    End Using

                    g.DrawPolygon(myPen, points.ToArray)
                End If
            End Using

            Exit While
        End While

    End Sub
End Class
End Namespace
