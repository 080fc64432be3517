' A rectangular overlay, set by location, Width and Height, that draws itself as a selected shape.
' DrawSelection paints a translucent white fill and a black border. It adds eight 6x6 black
' handles on the corners and edge midpoints, then a black label above the top-left corner giving
' the width and height joined by a string-table separator. GetBounds returns the same rectangle
' that is filled and outlined.
Imports System.Drawing.Drawing2D
Namespace App.Overlays
Friend Class SelectionHandle
    Inherits App.Base.PaintableBase
    Private _location As Point
    Public Function GetLocation() As Point
        Return _location
    End Function
    Public Sub SetLocation(ByVal e As Point)
        _location = e
    End Sub
    Public Property Width As Integer
    Public Property Height As Integer
    Public Function GetBounds() As Rectangle
        Return New Rectangle(GetLocation(), New Size(Width, Height))
    End Function
    Public Overrides Sub DrawSelection(ByVal g As Graphics, ByVal pe As cd.GeoPoint, ByVal scale As Integer, ByVal Size As Size)
        '开启平滑
        g.SmoothingMode = SmoothingMode.HighQuality
        '选中一个图形
        Using bruch = New SolidBrush(Color.FromArgb(100, Color.White))
            g.FillRectangle(bruch, New Rectangle(Me.GetLocation(), New Size(Width, Height)))
        End Using
        Using p = New Pen(Color.Black)
            g.DrawRectangle(p, New Rectangle(Me.GetLocation(), New Size(Width, Height)))
        End Using
        '黑色内圈
        Using bblack = New SolidBrush(Color.Black)
            ' Each handle is offset by -3 so it is centred on its point; for a location of (10,20)
            ' the top-left handle covers x and y from 7 and 17 across 6 pixels.
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 3, GetLocation().Y - 3), New Size(6, 6)))
            ' Width / 2 is floating-point division and CInt rounds half to even; with X = 10 and
            ' Width = 5, 7 + 2.5 = 9.5 becomes 10.
            g.FillRectangle(bblack, New Rectangle(New Point(CInt(GetLocation().X - 3 + Width / 2), GetLocation().Y - 3), New Size(6, 6)))
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 3 + Width, GetLocation().Y - 3), New Size(6, 6)))
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 3 + Width, CInt(GetLocation().Y - 3 + Height / 2)), New Size(6, 6)))
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 3 + Width, GetLocation().Y - 3 + Height), New Size(6, 6)))
            g.FillRectangle(bblack, New Rectangle(New Point(CInt(GetLocation().X - 3 + Width / 2), GetLocation().Y - 3 + Height), New Size(6, 6)))
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 3, GetLocation().Y - 3 + Height), New Size(6, 6)))
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 3, CInt(GetLocation().Y - 3 + Height / 2)), New Size(6, 6)))
            '画尺寸
            g.FillRectangle(bblack, New Rectangle(New Point(GetLocation().X - 2, GetLocation().Y - 23), New Size(60, 18)))
            Using f = New Font(Localization.StringTable.GetString(5008), 9)
                ' String-table entry 22014 is placed between the width and height values.
                g.DrawString(Me.Width.ToString() & Localization.StringTable.GetString(22014) & Me.Height.ToString(), f, Brushes.White, New PointF(GetLocation().X - 1, GetLocation().Y - 21))
            End Using
        End Using
    End Sub
End Class
End Namespace
