' A Windows Forms user control that swaps its background among several images as the mouse enters,
' leaves, presses and releases over it or its inner label and panel, and raises Selected on a
' click on any of the three. The IsHovered flag picks the image set: when set, enter, leave and
' release show IdleImage; when clear, enter and release show HoverImage and leave shows
' DefaultImage. Mouse down shows ActiveImage and records the button's screen origin, which mouse
' up uses to check whether the cursor is still over the button. Caption and TextColor are applied
' to the label only during Paint, so their setters call Refresh.
Namespace ImageHoverControls
Partial Class ImageButton

    ''' <summary>
    ''' Raised with the clicked control as sender, so a handler may receive the label or panel
    ''' rather than the button itself.
    ''' </summary>
    Friend Event Selected As EventHandler

    ''' <summary>
    ''' Screen position of the button's own top-left corner, taken on mouse down, whichever of its
    ''' controls was pressed.
    ''' </summary>
    Private mDrawPoint As Point

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Double buffering with all painting in WM_PAINT keeps background swaps from flickering.
    ''' </summary>
    Private Sub UCFlatButtonB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>
    ''' The inner label and panel sit inside the button, so the origin is the button's own, not
    ''' that of the control pressed.
    ''' </summary>
    Private Sub UCFlatButtonB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown, Panel2.MouseDown
        BackgroundImage = ActiveImage
        mDrawPoint = PointToScreen(Point.Empty)
    End Sub


    Private Sub UCFlatButtonB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, Label1.MouseEnter, Panel2.MouseEnter
        If mIsHovered Then
            BackgroundImage = IdleImage
        Else
            BackgroundImage = HoverImage
        End If
    End Sub

    Private Sub UCFlatButtonB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, Label1.MouseLeave, Panel2.MouseLeave
        If mIsHovered Then
            BackgroundImage = IdleImage
        Else
            BackgroundImage = DefaultImage
        End If
    End Sub

    Private Sub UCFlatButtonB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, Label1.MouseUp, Panel2.MouseUp
        ' If the button is released outside its bounds, ActiveImage stays until a later enter or
        ' leave handler replaces it.
        If IsCursorInside() Then
            If mIsHovered Then
                BackgroundImage = IdleImage
            Else
                BackgroundImage = HoverImage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the cursor against a Width by Height rectangle anchored at mDrawPoint, inclusive on
    ''' every edge: with origin (100,50) and width 80, X 180 counts as inside and X 181 does not. It
    ''' relies on MouseDown having set mDrawPoint first.
    ''' </summary>
    Private Function IsCursorInside() As Boolean
        Dim pt As Point = Cursor.Position
        If pt.X - mDrawPoint.X >= 0 And pt.X - mDrawPoint.X <= Width Then
            If pt.Y - mDrawPoint.Y >= 0 And pt.Y - mDrawPoint.Y <= Height Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Paint is the only place the caption and colour reach the label, so each setter's Refresh is
    ''' what makes a new value show.
    ''' </summary>
    Private Sub UCFlatButtonB_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Label1.ForeColor = mTextColor
        Label1.Text = mCaption
    End Sub

    ''' <summary>
    ''' Wired to MouseClick, not Click, so it fires only for mouse clicks on the label.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseClick
        RaiseEvent Selected(sender, e)
    End Sub

    Private Sub UCFlatButtonB_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        RaiseEvent Selected(sender, e)
    End Sub

    Private Sub Panel2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseClick
        RaiseEvent Selected(sender, e)
    End Sub


    Private mDefaultImage As Image
    Public Property DefaultImage As Image
        Get
            Return mDefaultImage
        End Get
        Set(ByVal value As Image)
            mDefaultImage = value
            Refresh()
            ' The default image is shown at once, while HoverImage, IdleImage and ActiveImage
            ' appear only on the next matching mouse event.
            BackgroundImage = mDefaultImage
        End Set
    End Property

    Private mHoverImage As Image
    Public Property HoverImage As Image
        Get
            Return mHoverImage
        End Get
        Set(ByVal value As Image)
            mHoverImage = value
            Refresh()
        End Set
    End Property

    Private mIdleImage As Image
    Public Property IdleImage As Image
        Get
            Return mIdleImage
        End Get
        Set(ByVal value As Image)
            mIdleImage = value
            Refresh()
        End Set
    End Property

    Private mActiveImage As Image
    Public Property ActiveImage As Image
        Get
            Return mActiveImage
        End Get
        Set(ByVal value As Image)
            mActiveImage = value
            Refresh()
        End Set
    End Property

    Private mPanelImage As Image
    Public Property PanelImage As Image
        Get
            Return mPanelImage
        End Get
        Set(ByVal value As Image)
            mPanelImage = value
            Refresh()
            ' The panel image goes straight to the inner panel and is never swapped by the mouse
            ' handlers.
            Panel2.BackgroundImage = mPanelImage
        End Set
    End Property

    Private mIsHovered As Boolean
    Public Property IsHovered As Boolean
        Get
            Return mIsHovered
        End Get
        Set(ByVal value As Boolean)
            mIsHovered = value
            ' Shows the resting image for the new mode at once rather than waiting for the mouse
            ' to move.
            If Not Me.mIsHovered Then
                BackgroundImage = mDefaultImage
            Else
                BackgroundImage = mIdleImage
            End If
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Starts empty, so Paint sets the label to an empty caption until one is assigned.
    ''' </summary>
    Private mCaption As String = ""
    Public Property Caption As String
        Get
            Return mCaption
        End Get
        Set(ByVal value As String)
            mCaption = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Applied to the label on each Paint, overriding any colour set on the label directly.
    ''' </summary>
    Private mTextColor As System.Drawing.Color = Color.White
    Public Property TextColor As System.Drawing.Color
        Get
            Return mTextColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            mTextColor = value
            Refresh()
        End Set
    End Property

    Private mAlpha As Integer = 255
    Public Property Alpha As Integer
        Get
            Return mAlpha
        End Get
        Set(ByVal value As Integer)
            mAlpha = value
            Refresh()
        End Set
    End Property

End Class
End Namespace
