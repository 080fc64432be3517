' Draws one frame of a horizontal strip of equally wide images onto a Graphics surface, stretched
' to fill given bounds, and places a size inside a rectangle by a ContentAlignment.
' DrawBorderedImage picks the frame by a 1-based index and checks whether the bounds are taller
' than the frame, wider, both or neither. It then splits the frame into three strips or nine
' patches, or draws it whole, so margin areas keep their pixel size while inner areas stretch.
' DrawRepeatedImage stretches the whole frame in one call. All drawing goes through GetImageWidth,
' GetImageHeight and DrawImagePart, which cast the Object arguments to Image and Graphics; the
' alignment masks are filled once by the shared constructor.
Namespace ImageLayout
    Friend Class LayoutHelper
        ''' <summary>
        ''' Each mask ORs three ContentAlignment values, so a test of align And mask &lt;&gt; 0
        ''' tells whether align lies in that column or row; left and top have no mask because they
        ''' are the fall-through case.
        ''' </summary>
        Public Shared RightAlignment As ContentAlignment
        Public Shared TopAlignment As ContentAlignment
        Public Shared BottomAlignment As ContentAlignment
        Public Shared CenterAlignment As ContentAlignment
        Public Shared MiddleAlignment As ContentAlignment

        ''' <summary>
        ''' The shared constructor runs before any shared member is first used, so the masks are set
        ''' before AlignHorizontally or AlignVertically reads them.
        ''' </summary>
        Shared Sub New()
            RightAlignment = ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight
            TopAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight
            BottomAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
            CenterAlignment = ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter
            MiddleAlignment = ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' margins.Left and margins.Top are the rectangle's X and Y, while margins.Right and
        ''' margins.Bottom are Rectangle properties returning X + Width and Y + Height, so those
        ''' sums are the right and bottom thicknesses used throughout.
        ''' </summary>
        Public Shared Sub DrawBorderedImage(ByVal g As Object, ByVal image As Object, ByVal bounds As Rectangle, ByVal margins As Rectangle, ByVal imageIndex As Integer, ByVal imageCount As Integer)
            Dim src As Rectangle
            Dim dest As Rectangle
            Dim srcX As Integer
            Dim srcY As Integer
            Dim destX As Integer
            Dim destY As Integer

            If image Is Nothing Then
                Return
            End If

            ' imageIndex is 1-based and the division is floating point, rounded by CInt after the
            ' multiply: a 100 px strip with 3 frames and index 3 gives CInt(200 / 3) = 67.
            srcX = CInt((imageIndex - 1) * GetImageWidth(image) / imageCount)
            srcY = 0
            destX = bounds.Left
            destY = bounds.Top

            ' Taller than the frame but no wider: only the height stretches, so the frame is cut
            ' into top, middle and bottom strips that each keep the full frame width.
            If bounds.Height > GetImageHeight(image) And bounds.Width <= GetImageWidth(image) / imageCount Then
                ' Top, middle and bottom strips
                src = New Rectangle(srcX, srcY, CInt(GetImageWidth(image) / imageCount), margins.Top)
                dest = New Rectangle(destX, destY, bounds.Width, margins.Top)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' The middle strip skips both margin bands in the source and fills whatever height
                ' the bounds leave after the two margins.
                src = New Rectangle(srcX, srcY + margins.Top, CInt(GetImageWidth(image) / imageCount), GetImageHeight(image) - margins.Top - margins.Bottom)
                dest = New Rectangle(destX, destY + margins.Top, bounds.Width, bounds.Height - margins.Top - margins.Bottom)
                ' With both margins zero the middle source spans the whole frame height; this
                ' trims its last row from the sampled area.
                If margins.Top + margins.Bottom = 0 Then
                    src.Height = src.Height - 1
                End If
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' The bottom band is read from the frame's last rows and pinned to the bottom of
                ' the bounds, so it keeps its pixel height however tall the bounds are.
                src = New Rectangle(srcX, srcY + GetImageHeight(image) - margins.Bottom, CInt(GetImageWidth(image) / imageCount), margins.Bottom)
                dest = New Rectangle(destX, destY + bounds.Height - margins.Bottom, bounds.Width, margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)
            ElseIf bounds.Height <= GetImageHeight(image) And bounds.Width > GetImageWidth(image) / imageCount Then
                ' Left, center and right strips
                src = New Rectangle(srcX, srcY, margins.Left, GetImageHeight(image))
                dest = New Rectangle(destX, destY, margins.Left, bounds.Height)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' The center column is the frame width minus both side margins, rounded by CInt
                ' only after the subtraction.
                src = New Rectangle(srcX + margins.Left, srcY, CInt(GetImageWidth(image) / imageCount - margins.Left - margins.Right), GetImageHeight(image))
                dest = New Rectangle(destX + margins.Left, destY, bounds.Width - margins.Left - margins.Right, bounds.Height)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' The right column starts margins.Right pixels before the frame's right edge, so
                ' it reaches the edge of this frame and not the next one.
                src = New Rectangle(CInt(srcX + GetImageWidth(image) / imageCount - margins.Right), srcY, margins.Right, GetImageHeight(image))
                dest = New Rectangle(destX + bounds.Width - margins.Right, destY, margins.Right, bounds.Height)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)
            ElseIf bounds.Height <= GetImageHeight(image) And bounds.Width <= GetImageWidth(image) / imageCount Then
                ' Whole frame
                src = New Rectangle(CInt((imageIndex - 1) * GetImageWidth(image) / imageCount), 0, CInt(GetImageWidth(image) / imageCount), GetImageHeight(image) - 1)
                DrawImagePart(g, image, New Rectangle(destX, destY, bounds.Width, bounds.Height), src, GraphicsUnit.Pixel)
            ElseIf bounds.Height > GetImageHeight(image) And bounds.Width > GetImageWidth(image) / imageCount Then
                ' Top left corner
                src = New Rectangle(srcX, srcY, margins.Left, margins.Top)
                dest = New Rectangle(destX, destY, margins.Left, margins.Top)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Bottom left corner
                src = New Rectangle(srcX, srcY + GetImageHeight(image) - margins.Bottom, margins.Left, margins.Bottom)
                dest = New Rectangle(destX, destY + bounds.Height - margins.Bottom, margins.Left, margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Left edge
                src = New Rectangle(srcX, srcY + margins.Top, margins.Left, GetImageHeight(image) - margins.Top - margins.Bottom)
                dest = New Rectangle(destX, destY + margins.Top, margins.Left, bounds.Height - margins.Top - margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Top edge
                src = New Rectangle(srcX + margins.Left, srcY, CInt(GetImageWidth(image) / imageCount - margins.Left - margins.Right), margins.Top)
                dest = New Rectangle(destX + margins.Left, destY, bounds.Width - margins.Left - margins.Right, margins.Top)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Top right corner
                src = New Rectangle(CInt(srcX + GetImageWidth(image) / imageCount - margins.Right), srcY, margins.Right, margins.Top)
                dest = New Rectangle(destX + bounds.Width - margins.Right, destY, margins.Right, margins.Top)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Right edge
                src = New Rectangle(CInt(srcX + GetImageWidth(image) / imageCount - margins.Right), srcY + margins.Top, margins.Right, GetImageHeight(image) - margins.Top - margins.Bottom)
                dest = New Rectangle(destX + bounds.Width - margins.Right, destY + margins.Top, margins.Right, bounds.Height - margins.Top - margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Bottom right corner
                src = New Rectangle(CInt(srcX + GetImageWidth(image) / imageCount - margins.Right), srcY + GetImageHeight(image) - margins.Bottom, margins.Right, margins.Bottom)
                dest = New Rectangle(destX + bounds.Width - margins.Right, destY + bounds.Height - margins.Bottom, margins.Right, margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Bottom edge
                src = New Rectangle(srcX + margins.Left, srcY + GetImageHeight(image) - margins.Bottom, CInt(GetImageWidth(image) / imageCount - margins.Left - margins.Right), margins.Bottom)
                dest = New Rectangle(destX + margins.Left, destY + bounds.Height - margins.Bottom, bounds.Width - margins.Left - margins.Right, margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)

                ' Center
                src = New Rectangle(srcX + margins.Left, srcY + margins.Top, CInt(GetImageWidth(image) / imageCount - margins.Left - margins.Right), GetImageHeight(image) - margins.Top - margins.Bottom)
                dest = New Rectangle(destX + margins.Left, destY + margins.Top, bounds.Width - margins.Left - margins.Right, bounds.Height - margins.Top - margins.Bottom)
                DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)
            End If
        End Sub

        ''' <summary>
        ''' The selected frame is scaled to fill the bounds in a single draw; nothing is tiled here.
        ''' </summary>
        Public Shared Sub DrawRepeatedImage(ByVal g As Object, ByVal image As Object, ByVal bounds As Rectangle, ByVal imageIndex As Integer, ByVal imageCount As Integer)
            Dim frameWidth As Integer
            Dim frameHeight As Integer
            Dim src As Rectangle
            Dim dest As Rectangle
            Dim srcX As Integer
            Dim srcY As Integer
            Dim destX As Integer
            Dim destY As Integer

            If image Is Nothing Then
                Return
            End If

            ' frameWidth is rounded once and then multiplied, so a 100 px strip with 3 frames
            ' gives 33 and index 3 starts at 66, one pixel left of the 67 DrawBorderedImage
            ' computes.
            frameWidth = CInt(GetImageWidth(image) / imageCount)
            frameHeight = GetImageHeight(image)
            srcX = (imageIndex - 1) * frameWidth
            srcY = 0
            destX = bounds.Left
            destY = bounds.Top
            src = New Rectangle(srcX, srcY, frameWidth, frameHeight)
            dest = New Rectangle(destX, destY, bounds.Width, bounds.Height)
            DrawImagePart(g, image, dest, src, GraphicsUnit.Pixel)
        End Sub

        ''' <summary>
        ''' rect is a structure passed ByVal, so the caller's copy is untouched. Right is tested
        ''' before center, so if align carries both kinds of flag, right wins. Example: X = 10,
        ''' width 100, size width 30 centred gives X = 10 + 35 = 45 and width 30.
        ''' </summary>
        Public Shared Function AlignHorizontally(ByVal size As Size, ByVal rect As Rectangle, ByVal align As ContentAlignment) As Rectangle
            If (align And RightAlignment) <> 0 Then
                rect.X = rect.X + (rect.Width - size.Width)
            ElseIf (align And CenterAlignment) <> 0 Then
                rect.X = CInt(rect.X + (rect.Width - size.Width + 1) / 2)
            End If
            rect.Width = size.Width
            Return rect
        End Function

        ''' <summary>
        ''' Same scheme as AlignHorizontally on the Y axis: bottom is tested before middle, top
        ''' leaves Y as it is, and the height always becomes size.Height.
        ''' </summary>
        Public Shared Function AlignVertically(ByVal size As Size, ByVal rect As Rectangle, ByVal align As ContentAlignment) As Rectangle
            If (align And BottomAlignment) <> 0 Then
                rect.Y = rect.Y + (rect.Height - size.Height)
            ElseIf (align And MiddleAlignment) <> 0 Then
                rect.Y = CInt(rect.Y + (rect.Height - size.Height + 1) / 2)
            End If
            rect.Height = size.Height
            Return rect
        End Function

        ''' <summary>
        ''' DirectCast throws InvalidCastException unless the object is an Image or a type derived
        ''' from it.
        ''' </summary>
        Friend Shared Function GetImageWidth(ByVal image As Object) As Integer
            Return DirectCast(image, Image).Width
        End Function

        Friend Shared Function GetImageHeight(ByVal image As Object) As Integer
            Return DirectCast(image, Image).Height
        End Function

        ''' <summary>
        ''' Graphics.DrawImage scales srcRect of the image into destRect, which is what lets every
        ''' caller above stretch a strip or patch.
        ''' </summary>
        Friend Shared Sub DrawImagePart(ByVal g As Object, ByVal image As Object, ByVal destRect As Rectangle, ByVal srcRect As Rectangle, ByVal unit As GraphicsUnit)
            DirectCast(g, Graphics).DrawImage(DirectCast(image, Image), destRect, srcRect, unit)
        End Sub
    End Class
End Namespace
