' Draws a translucent blue ellipse centred on StartElement, with half-width and half-height equal
' to EndElement's offset from that centre. Both points are converted with the same t, scale and
' startPoint. Nothing is drawn when the ellipse bounds miss the area that starts at the origin and
' has size startPoint.
Imports System.Drawing.Drawing2D
Imports App.Base
Imports cd
Imports ce

Namespace App.Rendering.Markers
Class NodeMarkerPainter
    Inherits PaintableBase

    Public Property StartElement As GeoPoint
    Public Property EndElement As GeoPoint
    Public Overrides Sub DrawSelection(g As Graphics, t As GeoPoint, scale As Integer, startPoint As Size)
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim center As Point = CoordinateConverter.ShapePointToTempPoint(StartElement, t, scale, startPoint)
        Dim edge As Point = CoordinateConverter.ShapePointToTempPoint(EndElement, t, scale, startPoint)

        ' Absolute offsets let the edge point lie on any side of the centre; e.g. centre (100,50)
        ' and edge (130,70) give w=60, h=40 and bounds (70,30,60,40).
        Dim w As Integer = Math.Abs(2 * (edge.X - center.X))
        Dim h As Integer = Math.Abs(2 * (edge.Y - center.Y))

        Dim screenRect As New Rectangle(New Point(0, 0), startPoint)
        If Not screenRect.IntersectsWith(New Rectangle(CInt(center.X - w / 2), _
                                                       CInt(center.Y - h / 2), w, h)) Then Exit Sub

        ' The fill is drawn first so the more opaque outline drawn next sits on top of it.
        Using brush As SolidBrush = New SolidBrush(Color.FromArgb(30, Color.Blue))
            g.FillEllipse(brush, New Rectangle(CInt(center.X - w / 2), _
                                               CInt(center.Y - h / 2), w, h))
        End Using

        Using myPen As New Pen(Color.FromArgb(150, Color.Blue), 4)
            g.DrawEllipse(myPen, New Rectangle(CInt(center.X - w / 2), _
                                               CInt(center.Y - h / 2), w, h))
        End Using

    End Sub
End Class
End Namespace
