' Implements an image tile whose background switches among normal, hover, pressed and active
' images as the mouse enters, leaves, presses and releases. It also shows a caption in Label1 and
' a separate image on Panel2. The selection flag decides whether entering and leaving show the
' active image or the hover and normal ones. The tile, Label1 and Panel2 share the mouse handlers,
' so pointer actions on the child controls count as actions on the tile. A press records the
' tile's screen origin, which the release handler then uses to test whether the pointer is still
' over the tile.
Namespace App.Controls4
Friend Class ImageTile
    Inherits UserControl

    Dim LampImage As Object
    Dim LampImageOnMouse As Object
    Dim LampImageOpen As Object
    Dim Sw As Object
    Dim LampImageOnMouseOpen As Object
    ''' <summary>
    ''' Selection flag. While it is True, entering, leaving and releasing all show the active image
    ''' instead of the hover or normal one.
    ''' </summary>
    Dim Rng As Boolean
    ''' <summary>
    ''' Held as Object and cast back to String in GetCaption and at paint time. It starts empty, so
    ''' the label stays blank until SetCaption is called.
    ''' </summary>
    Dim sTXT As Object = ""
    Dim LinerColor As Color = Color.White
    Dim LineW As Integer = 255
    ''' <summary>
    ''' Set only in MouseDown and read only by ActiveRange, so a release with no earlier press is
    ''' tested against the default (0,0).
    ''' </summary>
    Dim ControlBaseMovePoint As Point

    Friend Event Tapped As EventHandler

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Turns on double-buffered user painting to reduce flicker when the background image is
    ''' swapped on mouse events.
    ''' </summary>
    Private Sub ImageTile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub

#Region "属性集合"
    Public Function GetNormalImage() As Image
        Return LampImage
    End Function
    Public Sub SetNormalImage(ByVal value As Image)
        LampImage = value
        Refresh()
        Me.BackgroundImage = LampImage
    End Sub
    Public Function IsSelected() As Boolean
        Return Rng
    End Function
    Public Sub SetSelected(ByVal value As Boolean)
        Rng = value
        If Not Rng Then
            Me.BackgroundImage = LampImage
        Else
            Me.BackgroundImage = LampImageOnMouseOpen
        End If
        Refresh()
    End Sub
    Public Function GetHoverImage() As Image
        Return LampImageOnMouse
    End Function
    ''' <summary>
    ''' Only stores the image. It appears the next time the pointer enters the tile or is released
    ''' over it.
    ''' </summary>
    Public Sub SetHoverImage(ByVal value As Image)
        LampImageOnMouse = value
        Refresh()
    End Sub
    Public Function GetActiveImage() As Image
        Return LampImageOnMouseOpen
    End Function
    Public Sub SetActiveImage(ByVal value As Image)
        LampImageOnMouseOpen = value
        Refresh()
    End Sub
    Public Function GetPressedImage() As Image
        Return LampImageOpen
    End Function
    Public Sub SetPressedImage(ByVal value As Image)
        LampImageOpen = value
        Refresh()
    End Sub
    Public Function GetDisabledImage() As Image
        Return Sw
    End Function
    ''' <summary>
    ''' Shown on Panel2 rather than as the tile background, so it stays visible alongside whichever
    ''' state image is current.
    ''' </summary>
    Public Sub SetDisabledImage(ByVal value As Image)
        Sw = value
        Refresh()
        Panel2.BackgroundImage = Sw
    End Sub
    Public Function GetCaption() As String
        Return DirectCast(sTXT, String)
    End Function
    Public Sub SetCaption(ByVal value As String)
        sTXT = value
        Refresh()
    End Sub
    Public Function GetForeColor() As Color
        Return LinerColor
    End Function
    Public Sub SetForeColor(ByVal value As Color)
        LinerColor = value
        Refresh()
    End Sub
    Public Function GetTransparency() As Integer
        Return LineW
    End Function
    Public Sub SetTransparency(ByVal value As Integer)
        LineW = value
        Refresh()
    End Sub
#End Region
#Region "鼠标事件"
    Private Sub ImageTile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown, Panel2.MouseDown
        Me.BackgroundImage = GetPressedImage()
        ' Stores the screen position of the tile's own origin, whichever control got the press.
        ' Example: a press on the tile itself at (60,20) with the mouse at screen (500,300) gives
        ' (440,280).
        ControlBaseMovePoint = Me.PointToScreen(Point.Empty)
    End Sub
    Private Sub ImageTile_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseEnter, Label1.MouseEnter, Panel2.MouseEnter
        If Rng Then
            Me.BackgroundImage = GetActiveImage()
        Else
            Me.BackgroundImage = GetHoverImage()
        End If
    End Sub
    Private Sub ImageTile_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseLeave, Label1.MouseLeave, Panel2.MouseLeave
        If Rng Then
            Me.BackgroundImage = GetActiveImage()
        Else
            Me.BackgroundImage = GetNormalImage()
        End If
    End Sub
    ''' <summary>
    ''' If the release happens outside the tile, the pressed image stays until the next leave or
    ''' enter event.
    ''' </summary>
    Private Sub ImageTile_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, Label1.MouseUp, Panel2.MouseUp
        If Not ActiveRange() Then
            Return
        End If
        If Rng Then
            Me.BackgroundImage = GetActiveImage()
        Else
            Me.BackgroundImage = GetHoverImage()
        End If
    End Sub
    ''' <summary>
    ''' Inclusive bounds test against the origin recorded at the press. With origin (440,280), Width
    ''' 100 and Height 40, a pointer at (540,320) counts as inside, while (541,300) fails the X
    ''' check.
    ''' </summary>
    Private Function ActiveRange() As Boolean
        Dim mousePos As Point
        mousePos = MousePosition
        Dim xInRange As Boolean = (mousePos.X - Me.ControlBaseMovePoint.X >= 0 And mousePos.X - Me.ControlBaseMovePoint.X <= Me.Width)
        If Not xInRange Then
            Return False
        End If
        Dim yInRange As Boolean = (mousePos.Y - Me.ControlBaseMovePoint.Y >= 0 And mousePos.Y - Me.ControlBaseMovePoint.Y <= Me.Height)
        If yInRange Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region
    ''' <summary>
    ''' Caption and colour are copied into Label1 on every paint, which is why their setters call
    ''' Refresh.
    ''' </summary>
    Private Sub ImageTile_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Label1.ForeColor = LinerColor
        Label1.Text = DirectCast(sTXT, String)
    End Sub
    ''' <summary>
    ''' The sender passed on is whichever of Label1, Panel2 or the tile was clicked, so Tapped
    ''' handlers cannot assume it is the tile.
    ''' </summary>
    Private Sub Label1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseClick
        RaiseEvent Tapped(sender, e)
    End Sub
    Private Sub ImageTile_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        RaiseEvent Tapped(sender, e)
    End Sub
    Private Sub Panel2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseClick
        RaiseEvent Tapped(sender, e)
    End Sub
End Class
End Namespace
