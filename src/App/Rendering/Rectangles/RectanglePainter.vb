' Draws a translucent filled, outlined rectangle whose opposite corners are AnchorElement and
' CornerElement, after converting both to screen points. The While loop runs once, and its Exit
' While skips drawing when the rectangle misses the area that starts at the origin and has size
' startPoint.
Imports System.Drawing.Drawing2D
Imports App.Base
Imports cd
Imports ce

Namespace App.Rendering.Rectangles
Class RectanglePainter
    Inherits PaintableBase

    Public Property AnchorElement As GeoPoint
    Public Property CornerElement As GeoPoint
    Public Overrides Sub DrawSelection(g As Graphics, t As GeoPoint, scale As Integer, startPoint As Size)
        While True
            g.SmoothingMode = SmoothingMode.HighQuality

            Dim anchor As Point = CoordinateConverter.ShapePointToTempPoint(AnchorElement, t, scale, startPoint)
            Dim corner As Point = CoordinateConverter.ShapePointToTempPoint(CornerElement, t, scale, startPoint)
            Dim w As Integer = Math.Abs(corner.X - anchor.X)
            Dim h As Integer = Math.Abs(corner.Y - anchor.Y)
            ' Taking the smaller coordinate on each axis lets the corners be given in any order;
            ' anchor (200,80) and corner (150,120) give (150,80,50,40).
            Dim finalRect As New Rectangle(Math.Min(anchor.X, corner.X), Math.Min(anchor.Y, corner.Y), w, h)

            Dim screenRect As New Rectangle(New Point(0, 0), startPoint)
            If Not screenRect.IntersectsWith(finalRect) Then Exit While

            Using brush As SolidBrush = New SolidBrush(Color.FromArgb(30, Color.Blue))
                g.FillRectangle(brush, finalRect)
            End Using
            Using myPen As New Pen(Color.FromArgb(150, Color.Blue), 4)
                g.DrawRectangle(myPen, finalRect)
            End Using

            Exit While
        End While

    End Sub
End Class
End Namespace
