' Draws an open polyline through PathElements in list order, converting each point to screen
' coordinates and joining neighbours with 4-pixel translucent blue segments; AddPathElement
' overwrites the last point rather than appending.
Imports System.Drawing.Drawing2D
Imports App.Base
Imports cd
Imports ce

Namespace App.Rendering.Polylines
Class PolylinePainter
    Inherits PaintableBase
    Public Property PathElements As List(Of GeoPoint)

    Public Sub AddPathElement(value As GeoPoint)
        If PathElements Is Nothing Then Exit Sub
        PathElements(PathElements.Count - 1) = value
    End Sub

    Public Overrides Sub DrawSelection(g As Graphics, t As GeoPoint, scale As Integer, startPoint As Size)
        ' A null list or a list with fewer than two points draws nothing.
        If PathElements Is Nothing Then Exit Sub
        If PathElements.Count >= 2 Then

        Else
            Exit Sub
        End If
        g.SmoothingMode = SmoothingMode.HighQuality
        Dim points As New List(Of Point)
        For Each item As GeoPoint In PathElements
            points.Add(CoordinateConverter.ShapePointToTempPoint(item, t, scale, startPoint))
        Next
        Using p As New Pen(Color.FromArgb(150, Color.Blue), 4)
            ' The loop stops at Count - 2 so that index + 1 stays in range; four points give three
            ' segments and no closing edge.
            For index As Integer = 0 To points.Count - 2
                g.DrawLine(p, points(index), points(index + 1))

            Next
        End Using
    End Sub
End Class
End Namespace
