' Marks one geographic location on the map with an icon and a name tag. Render projects Location
' to a screen point with CoordinateConverter.Arrangement and draws the resource image so its
' bottom centre sits on that point. It then draws Name in a wheat box to the right of the icon.
' Alongside these values it holds an order number, label text, a visibility flag and a tooltip
' string, each set through its own get and set methods.
Imports cd
Imports ce
Imports Diagram.Core

Namespace Diagram.Shapes

    Friend Class NodeLabel
        Inherits OverlayBase

        Private _Order As Integer

        Public Function GetOrder() As Integer
            Return _Order
        End Function

        Public Sub SetOrder(value As Integer)
            _Order = value
        End Sub

        ''' <summary>
        ''' 关联元素
        ''' </summary>
        Private _Location As GeoPoint

        Public Property Location As GeoPoint
            Get
                Return _Location
            End Get
            Set(value As GeoPoint)
                _Location = value
            End Set
        End Property

        Private _Text As String

        Public Function GetLabel() As String
            Return _Text
        End Function

        Public Sub SetLabel(value As String)
            _Text = value
        End Sub

        Private _ShowText As Boolean

        Public Function IsVisible() As Boolean
            Return _ShowText
        End Function

        Public Sub SetVisible(value As Boolean)
            _ShowText = value
        End Sub

        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property


        Private _ShowName As String

        Public Function GetTooltip() As String
            Return _ShowName
        End Function

        Public Sub SetTooltip(ByVal value As String)
            _ShowName = value
        End Sub


        ''' <summary>
        ''' Screen rectangle of the icon from the latest Render. It is Rectangle.Empty until Render
        ''' first runs and reflects only the zoom and area of that call.
        ''' </summary>
        Private _Bounds As Rectangle
        Public Function GetBounds() As Rectangle
            Return _Bounds
        End Function

        Public Sub New()

        End Sub


        ''' <summary>
        ''' 操作
        ''' </summary>
        ''' <param name="g">绘图对象</param>
        Public Overrides Sub Render(g As Graphics, ele_temp As GeoPoint, zoomLevel As Integer, area As Size)
            Dim img As Bitmap
            Dim positi As Point
            Dim strSize As Size

            positi = CoordinateConverter.Arrangement(Location, ele_temp, zoomLevel, area)
            img = CType(Properties.Resources2.GetImage2506(), Bitmap)

            ' The icon is centred horizontally on the point and sits above it. The / division
            ' gives a Double that CInt rounds to even, so X 100 with width 25 gives 87.5 and a
            ' left edge of 88.
            g.DrawImage(img, New Rectangle(CInt(positi.X - img.Width / 2), positi.Y - img.Height, img.Width, img.Height))

            Using font_name As Font = New Font(ziti, 9)
                ' The box size is the measured text plus 6 pixels, leaving 3 pixels of padding on
                ' each side where the string starts.
                strSize = TextRenderer.MeasureText(Name, font_name)

                With g
                    ' The tag starts 5 pixels right of the icon's right edge and aligns with the
                    ' icon's top.
                    .FillRectangle(Brushes.Wheat, New Rectangle(New Point(CInt(positi.X + img.Width / 2 + 5), positi.Y - img.Height), New Size(strSize.Width + 6, strSize.Height + 6)))
                    .DrawRectangle(Pens.Gray, New Rectangle(New Point(CInt(positi.X + img.Width / 2 + 5), positi.Y - img.Height), New Size(strSize.Width + 6, strSize.Height + 6)))
                    .DrawString(Name, font_name, Brushes.Black, New PointF(CSng(positi.X + img.Width / 2 + 5 + 3), positi.Y - img.Height + 3))
                End With
            End Using

            ' This is the same rectangle as the drawn icon, so the bounds cover the image but not
            ' the name tag.
            _Bounds = New Rectangle(CInt(positi.X - img.Width / 2), positi.Y - img.Height, img.Width, img.Height)

        End Sub

    End Class

End Namespace
