' A user control acting as a button with a text label, swapping its background among stored images
' as the pointer enters, leaves, presses and releases, and turning the label white while hovered
' or toggled. The setters store images, caption and colour, then call Refresh so the Paint handler
' copies caption and colour onto Label1. Mouse events from the control and from Label1 share
' handlers, and clicks on either raise the private Tapped event, which callers reach only through
' the add and remove methods.
Namespace App.Controls3
Partial Friend Class HoverLabelButton
    Private _BackImg As Image
    Private _BackImg_MouseEnter As Image
    Private _BackImg_MouseLeave As Image
    Private _BackImg_WhenToggle As Image
    Private _Toggle As Boolean
    Private _Text As String = ""
    Private _Color As Color = Color.White
    Private _Transparency As Integer = 255
    Private Event Tapped As EventHandler
    ''' <summary>
    ''' Screen position of the top-left corner of whichever control received the press, recorded on
    ''' mouse down and checked by IsCursorInside on release.
    ''' </summary>
    Dim DownPoint As Point
    ''' <summary>
    ''' True while the pointer is over the control or its label; Paint uses it to choose the white
    ''' label colour.
    ''' </summary>
    Dim FormDown As Boolean = False

    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Public Function GetNormalImage() As Image
        Return _BackImg
    End Function

    ''' <summary>
    ''' The image becomes the background at once, even while the button is toggled.
    ''' </summary>
    Public Sub SetNormalImage(ByVal value As Image)
        _BackImg = value
        Refresh()
        BackgroundImage = _BackImg
    End Sub

    Public Function GetIsHovered() As Boolean
        Return _Toggle
    End Function

    ''' <summary>
    ''' Toggled shows the pressed image and untoggled the normal one; the hover image is never
    ''' chosen here.
    ''' </summary>
    Public Sub SetIsHovered(ByVal value As Boolean)
        _Toggle = value
        Dim t As Boolean
        If _Toggle Then
            t = False
        Else
            t = True
        End If
        If t Then
            BackgroundImage = _BackImg
        Else
            BackgroundImage = _BackImg_WhenToggle
        End If
        Refresh()
    End Sub

    Public Function GetHoverImage() As Image
        Return _BackImg_MouseEnter
    End Function

    Public Sub SetHoverImage(ByVal value As Image)
        _BackImg_MouseEnter = value
        Refresh()
    End Sub

    Public Function GetPressedImage() As Image
        Return _BackImg_WhenToggle
    End Function

    Public Sub SetPressedImage(ByVal value As Image)
        _BackImg_WhenToggle = value
        Refresh()
    End Sub

    Public Function GetDisabledImage() As Image
        Return _BackImg_MouseLeave
    End Function

    Public Sub SetDisabledImage(ByVal value As Image)
        _BackImg_MouseLeave = value
        Refresh()
    End Sub

    Public Function GetCaption() As String
        Return _Text
    End Function

    Public Sub SetCaption(ByVal value As String)
        _Text = value
        Refresh()
    End Sub

    Public Function GetTextColor() As Color
        Return _Color
    End Function

    Public Sub SetTextColor(ByVal value As Color)
        _Color = value
        Refresh()
    End Sub

    Public Function GetAlpha() As Integer
        Return _Transparency
    End Function

    Public Sub SetAlpha(ByVal value As Integer)
        _Transparency = value
        Refresh()
    End Sub

    Friend Sub AddTappedHandler(ByVal value As EventHandler)
        AddHandler Tapped, value
    End Sub

    Friend Sub RemoveTappedHandler(ByVal value As EventHandler)
        RemoveHandler Tapped, value
    End Sub

    ''' <summary>
    ''' Double-buffered user painting, set when the control loads, lets background swaps redraw
    ''' without flicker.
    ''' </summary>
    Private Sub TScrollBar_Style(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
    End Sub

    Private Sub TControl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown
        ' While the button is held down, the background shows the image stored through
        ' SetDisabledImage.
        BackgroundImage = GetDisabledImage()
        ' Subtracting the sender-relative offset from the screen position gives the sender's
        ' screen origin; a press at screen (500,300) with offset (20,10) stores (480,290).
        DownPoint.X = MousePosition.X - e.X
        DownPoint.Y = MousePosition.Y - e.Y
    End Sub

    Private Sub TControl_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter, Label1.MouseEnter
        FormDown = True
        If _Toggle Then
            BackgroundImage = GetPressedImage()
        Else
            BackgroundImage = GetHoverImage()
        End If
    End Sub

    Private Sub TControl_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave, Label1.MouseLeave
        FormDown = False
        If _Toggle Then
            BackgroundImage = GetPressedImage()
            Label1.ForeColor = Color.White
        Else
            BackgroundImage = GetNormalImage()
            Label1.ForeColor = _Color
        End If
    End Sub

    Private Sub TControl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp, Label1.MouseUp
        ' A release outside the control's bounds leaves the current image in place.
        If Not IsCursorInside() Then
            Return
        End If
        If _Toggle Then
            BackgroundImage = GetPressedImage()
            Label1.ForeColor = Color.White
        Else
            BackgroundImage = GetHoverImage()
            Label1.ForeColor = _Color
        End If
    End Sub

    Private Function IsCursorInside() As Boolean
        Dim pos As Point = MousePosition
        ' Both ends of the range count as inside; with DownPoint X 480 and Width 100, a release at
        ' screen X 560 gives 80, which is inside.
        Dim inX As Boolean = pos.X - DownPoint.X >= 0 And pos.X - DownPoint.X <= Width
        If Not inX Then
            IsCursorInside = False
        Else
            Dim inY As Boolean = pos.Y - DownPoint.Y >= 0 And pos.Y - DownPoint.Y <= Height
            If Not inY Then
                IsCursorInside = False
            Else
                IsCursorInside = True
            End If
        End If
        Return IsCursorInside
    End Function

    Private Sub TControl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim t As Boolean
        ' White text marks a toggled or hovered state; otherwise the colour from SetTextColor
        ' applies.
        t = _Toggle Or FormDown
        If t Then
            Label1.ForeColor = Color.White
        Else
            Label1.ForeColor = _Color
        End If
        Label1.Text = _Text
    End Sub

    ''' <summary>
    ''' The label's click and the control's own mouse click both raise Tapped, passing the original
    ''' sender through.
    ''' </summary>
    Private Sub TControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.Click
        RaiseEvent Tapped(sender, e)
    End Sub

    Private Sub TControl_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        RaiseEvent Tapped(sender, e)
    End Sub
End Class
End Namespace
