Imports System.Drawing.Imaging
Imports System.IO

Namespace Buttons
    ''' <summary>
    ''' An image button on a transparent background: BackgroundImage is its face, SetImage the image
    ''' drawn on it, SetBackImage the image shown while the mouse is over it and SetPressedImage the
    ''' one shown while it is held down, all drawn at the SetOpacity alpha; Text is drawn in the
    ''' SetTint colour.
    ''' </summary>
    Friend Class PngButton
        Inherits Control

        Private _image As Image
        Private _backImage As Image
        Private _pressedImage As Image
        Private _opacity As Integer = 255
        Private _tint As Color = Color.White
        Private _hover As Boolean
        Private _pressed As Boolean

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.Transparent
            BackgroundImageLayout = Global.System.Windows.Forms.ImageLayout.Stretch
        End Sub

        Public Sub SetImage(ByVal value As Image)
            _image = value
            Invalidate()
        End Sub

        ''' <summary>
        ''' Loads the face from a file; an empty or missing path keeps the current one.
        ''' </summary>
        Public Sub SetPath(ByVal path As String)
            If path <> "" AndAlso File.Exists(path) Then
                BackgroundImage = Image.FromFile(path)
            End If
        End Sub

        Public Sub SetBackImage(ByVal value As Image)
            _backImage = value
            Invalidate()
        End Sub

        Public Sub SetOpacity(ByVal value As Integer)
            _opacity = Math.Max(0, Math.Min(255, value))
            Invalidate()
        End Sub

        Public Sub SetTint(ByVal value As Color)
            _tint = value
            Invalidate()
        End Sub

        Public Sub SetPressedImage(ByVal value As Image)
            _pressedImage = value
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _hover = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _hover = False
            _pressed = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _pressed = e.Button = MouseButtons.Left
            Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            _pressed = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim shown As Image = _image
            If _pressed AndAlso _pressedImage IsNot Nothing Then
                shown = _pressedImage
            ElseIf _hover AndAlso _backImage IsNot Nothing Then
                shown = _backImage
            End If
            If shown IsNot Nothing Then
                Dim matrix As New ColorMatrix()
                matrix.Matrix33 = _opacity / 255.0F
                Using attributes As New ImageAttributes()
                    attributes.SetColorMatrix(matrix)
                    e.Graphics.DrawImage(shown, ClientRectangle, 0, 0, shown.Width, shown.Height, GraphicsUnit.Pixel, attributes)
                End Using
            End If
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, _tint, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            MyBase.OnPaint(e)
        End Sub
    End Class
End Namespace
