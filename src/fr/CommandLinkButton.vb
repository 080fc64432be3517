Namespace fr
    ''' <summary>
    ''' A command-link button: an image (an arrow when there is none) beside a caption, with a
    ''' smaller description under it.
    ''' </summary>
    Friend Class CommandLinkButton
        Inherits Button

        ''' <summary>
        ''' The caption and description start as "" so that OnPaint can test them with &lt;&gt; ""
        ''' alone; _hover follows the mouse through OnMouseEnter and OnMouseLeave.
        ''' </summary>
        Private _textBold As Boolean
        Private _caption As String = ""
        Private _description As String = ""
        Private _linkImage As Image
        Private _imageSize As New Size(16, 16)
        Private _hover As Boolean

        Public Sub New()
            ' With UserPaint and AllPaintingInWmPaint, OnPaint draws the whole button itself, and
            ' ResizeRedraw repaints it whenever its size changes.
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property TextBold As Boolean
            Get
                Return _textBold
            End Get
            Set(ByVal value As Boolean)
                ' Every setter invalidates the control, so the change shows on the next paint.
                _textBold = value
                Invalidate()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                Invalidate()
            End Set
        End Property

        Public Property Description As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
                Invalidate()
            End Set
        End Property

        Public Property LinkImage As Image
            Get
                Return _linkImage
            End Get
            Set(ByVal value As Image)
                _linkImage = value
                Invalidate()
            End Set
        End Property

        Public Property ImageSize As Size
            Get
                Return _imageSize
            End Get
            Set(ByVal value As Size)
                _imageSize = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _hover = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _hover = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            ' With a transparent back colour, the background painting shows what is behind the
            ' button; any other colour is simply cleared over the whole surface.
            If BackColor = Color.Transparent Then
                InvokePaintBackground(Me, e)
            Else
                g.Clear(BackColor)
            End If
            ' The rectangle is one pixel smaller than the control so that DrawRectangle's right
            ' and bottom edges stay visible inside it.
            Dim bounds As New Rectangle(0, 0, Width - 1, Height - 1)
            ' A hovered or focused button gets a faint fill (alpha 40 of the system highlight) and
            ' a highlight outline.
            If _hover OrElse Focused Then
                Using highlight As New SolidBrush(Color.FromArgb(40, SystemColors.Highlight))
                    g.FillRectangle(highlight, bounds)
                End Using
                g.DrawRectangle(SystemPens.Highlight, bounds)
            End If
            ' The image is centred vertically but never above 4: for Height 40 and a 16-pixel
            ' image the top is (40 - 16) \ 2 = 12. With a description it is pinned at 6, next to
            ' the caption line.
            Dim imageTop As Integer = Math.Max(4, (Height - _imageSize.Height) \ 2)
            If _description <> "" Then imageTop = 6
            Dim imageBounds As New Rectangle(6, imageTop, _imageSize.Width, _imageSize.Height)
            If _linkImage IsNot Nothing Then
                g.DrawImage(_linkImage, imageBounds)
            Else
                ' With no image, a right-arrow character is centred in the image box instead.
                TextRenderer.DrawText(g, ChrW(&H2192), Font, imageBounds, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
            Dim textLeft As Integer = imageBounds.Right + 6
            ' An empty Caption falls back to the button's own Text.
            Dim captionText As String = If(_caption <> "", _caption, Text)
            Using captionFont As New Font(Font, If(_textBold, FontStyle.Bold, FontStyle.Regular))
                If _description = "" Then
                    ' Without a description, the caption is centred over the full height and cut
                    ' with an ellipsis when it is too long.
                    TextRenderer.DrawText(g, captionText, captionFont, New Rectangle(textLeft, 0, Width - textLeft, Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Else
                    ' The description starts below the caption's measured height, so a larger
                    ' caption font pushes it down.
                    Dim captionHeight As Integer = TextRenderer.MeasureText(g, captionText, captionFont).Height
                    TextRenderer.DrawText(g, captionText, captionFont, New Point(textLeft, 4), ForeColor)
                    ' The note font is three quarters of the button's font, but at least 6 points:
                    ' 9 gives 6.75, while 7 would give 5.25 and is raised to 6.
                    Using noteFont As New Font(Font.FontFamily, Math.Max(6.0F, Font.Size * 0.75F))
                        TextRenderer.DrawText(g, _description, noteFont, New Rectangle(textLeft, 4 + captionHeight, Width - textLeft, Height - captionHeight - 4), ForeColor, TextFormatFlags.WordBreak)
                    End Using
                End If
            End Using
        End Sub
    End Class
End Namespace
