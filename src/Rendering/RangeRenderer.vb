' Draws a two-corner geographic range as a screen rectangle and labels each of its edges with a
' ground length. Render converts Start and End to view points with CoordinateConverter. It fills
' and outlines their bounding box when that box overlaps the drawing window. It then measures the
' four edges with DistanceKm and paints each rounded length on a dark box beside its edge. Start
' and End must be set before Render runs.
Imports System.Drawing.Drawing2D
Imports cd
Imports ce
Imports Diagram.Core
Imports Localization
Imports Runtime2

Namespace Rendering
    Friend Class RangeRenderer
        Inherits OverlayBase

        Public Sub New()
            Bootstrapper.acdy()
        End Sub

        Public Property Start As GeoPoint

        Public Property [End] As GeoPoint

        Public Overrides Sub Render(e As Graphics, origin As GeoPoint, nMode As Integer, DrawWindow As Size)
            e.SmoothingMode = SmoothingMode.HighQuality

            Dim pt1 As Point = CoordinateConverter.ToViewPoint(Start, origin, nMode, DrawWindow)
            Dim pt2 As Point = CoordinateConverter.ToViewPoint([End], origin, nMode, DrawWindow)

            ' Abs and Min keep the width and height non-negative whichever corner is upper-left,
            ' e.g. pt1 (300,150) and pt2 (100,50) give a rectangle at (100,50) sized 200 by 100.
            Dim width As Integer = Math.Abs(pt2.X - pt1.X)
            Dim height As Integer = Math.Abs(pt2.Y - pt1.Y)
            Dim rectangle As New Rectangle(Math.Min(pt1.X, pt2.X), Math.Min(pt1.Y, pt2.Y), width, height)
            Dim visibleArea As New Rectangle(New Point(0, 0), DrawWindow)
            Dim flag As Boolean = visibleArea.IntersectsWith(rectangle)

            ' Only the fill and outline depend on this check; the edge labels below are drawn
            ' either way.
            If flag Then
                Using brush As New SolidBrush(Color.FromArgb(15, Color.DarkBlue))
                    e.FillRectangle(brush, rectangle)
                End Using
                Using pen As New Pen(Color.FromArgb(150, Color.DarkBlue), 2)
                    e.DrawRectangle(pen, rectangle)
                End Using
            End If

            ' The left and right edges keep one longitude (Start's, then End's) while latitude
            ' changes; the top and bottom edges keep one latitude. Each edge runs between a real
            ' corner and a corner mixing Start's and End's coordinates.
            Dim leftLength As Double = CoordinateConverter.DistanceKm(Start, New GeoPoint(Start.Longitude(), [End].Latitude()))
            Dim topLength As Double = CoordinateConverter.DistanceKm(Start, New GeoPoint([End].Longitude(), Start.Latitude()))
            Dim bottomLength As Double = CoordinateConverter.DistanceKm(New GeoPoint(Start.Longitude(), [End].Latitude()), [End])
            Dim rightLength As Double = CoordinateConverter.DistanceKm(New GeoPoint([End].Longitude(), Start.Latitude()), [End])

            Using font As New Font(StringTable.acbo(5008), 9)
                ' Label boxes are 60 by 20 and placed from pt1 and pt2, so the left and top labels
                ' sit on pt1's side: with pt1 (100,50) and pt2 (300,150), the boxes start at
                ' (100,90) left, (170,50) top, (170,130) bottom and (240,90) right.
                e.FillRectangle(Brushes.DarkBlue, New Rectangle(pt1.X, CInt((pt1.Y + pt2.Y) / 2 - 10), 60, 20))
                e.DrawString(Math.Round(leftLength, 2).ToString() & StringTable.acbo(21722), font, Brushes.White, New PointF(pt1.X + 5, CSng((pt1.Y + pt2.Y) / 2 - 8)))

                e.FillRectangle(Brushes.DarkBlue, New Rectangle(CInt((pt1.X + pt2.X) / 2 - 30), pt1.Y, 60, 20))
                e.DrawString(Math.Round(topLength, 2).ToString() & StringTable.acbo(21722), font, Brushes.White, New PointF(CSng((pt1.X + pt2.X) / 2 - 30 + 5), pt1.Y + 2))

                e.FillRectangle(Brushes.DarkBlue, New Rectangle(CInt((pt1.X + pt2.X) / 2 - 30), pt2.Y - 20, 60, 20))
                e.DrawString(Math.Round(bottomLength, 2).ToString() & StringTable.acbo(21722), font, Brushes.White, New PointF(CSng((pt1.X + pt2.X) / 2 - 30 + 5), pt2.Y + 4 - 20))

                e.FillRectangle(Brushes.DarkBlue, New Rectangle(pt2.X - 60, CInt((pt1.Y + pt2.Y) / 2 - 10), 60, 20))
                e.DrawString(Math.Round(rightLength, 2).ToString() & StringTable.acbo(21722), font, Brushes.White, New PointF(pt2.X - 60 + 3, CSng((pt1.Y + pt2.Y) / 2 - 10)))
            End Using
        End Sub

    End Class
End Namespace
