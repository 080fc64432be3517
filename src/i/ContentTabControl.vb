Imports System.Drawing.Drawing2D

Namespace i
    ''' <summary>
    ''' The tab control that holds the program's screens, one tab per screen. It paints its own
    ''' tabs (colours, images, an arrow on the selected tab), lets a transparent background show
    ''' the window behind it, and closes a screen when its tab is double-clicked.
    ''' </summary>
    Friend Class ContentTabControl
        Inherits TabControl

        ''' <summary>
        ''' The three points of the arrow drawn on the selected tab, and the x position it is
        ''' drawn at. The control sets the first point; a handler of DrawArrow sets the others.
        ''' </summary>
        Friend Class TabDrawEventArgs
            Inherits EventArgs

            Public ReadOnly Points As Point()
            Public ReadOnly Center As Integer

            Public Sub New(ByVal points As Point(), ByVal center As Integer)
                Me.Points = points
                Me.Center = center
            End Sub
        End Class

        ''' <summary>
        ''' Adds screens to the control as pages and brings a page to the front.
        ''' </summary>
        Friend Class PageBinder
            Private ReadOnly _owner As ContentTabControl

            Public Sub New(ByVal owner As ContentTabControl)
                _owner = owner
            End Sub

            ''' <summary>
            ''' Puts the form on a new page, selects the page and returns it.
            ''' </summary>
            Public Function AddPage(ByVal form As Form) As k.DataTableView
                Dim page As New k.DataTableView(form)
                _owner.TabPages.Add(page)
                _owner.SelectedTab = page
                page.ShowContent()
                Return page
            End Function

            ''' <summary>
            ''' Selects a page added before; a page whose screen has closed is no longer there.
            ''' </summary>
            Public Sub ShowPage(ByVal page As k.DataTableView)
                If _owner.TabPages.Contains(page) Then
                    _owner.SelectedTab = page
                End If
            End Sub
        End Class

        Public Event DrawArrow As EventHandler(Of TabDrawEventArgs)

        Private ReadOnly _binder As PageBinder
        Private _hotIndex As Integer = -1
        Private _menuRenderer As ToolStripRenderer
        Private _autoSizeTabs As Boolean = True

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            _binder = New PageBinder(Me)
        End Sub

        Public ReadOnly Property TabBinder As PageBinder
            Get
                Return _binder
            End Get
        End Property

        Public Property HeaderBackColor As Color = Color.Transparent
        Public Property TabColor As Color = Color.White
        Public Property SelectedTabColor As Color = SystemColors.Highlight
        Public Property HoverTabColor As Color = Color.White
        Public Property TabBorderColor As Color = SystemColors.ControlDark
        Public Property ContentBackColor As Color = Color.White
        Public Property ContentBorderColor As Color = SystemColors.ControlDark
        Public Property BorderWidth As Integer = 1
        Public Property ArrowColor As Color = SystemColors.Highlight
        Public Property ShowArrow As Boolean
        ' x position of the arrow, from the right edge of the selected tab.
        Public Property ArrowOffset As Integer
        Public Property ShowFocusRectangle As Boolean
        Public Property CloseOnDoubleClick As Boolean
        Public Property SmoothingMode As SmoothingMode = SmoothingMode.Default
        Public Property HeaderImage As Image
        Public Property HoverImage As Image
        Public Property SelectedImage As Image
        Public Property HeaderImageSize As Size = New Size(16, 16)
        ' Gap left between two tabs.
        Public Property TabSpacing As Integer
        ''' <summary>
        ''' Width added to a tab's text when the tabs size to their text.
        ''' </summary>
        Public Property TextPadding As Integer
            Get
                Return Padding.X * 2
            End Get
            Set(ByVal value As Integer)
                Padding = New Point(Math.Max(0, value \ 2), Padding.Y)
            End Set
        End Property

        ''' <summary>
        ''' The renderer of the menu that this control shows (its ContextMenuStrip).
        ''' </summary>
        Public Property MenuRenderer As ToolStripRenderer
            Get
                Return _menuRenderer
            End Get
            Set(ByVal value As ToolStripRenderer)
                _menuRenderer = value
                If value IsNot Nothing AndAlso ContextMenuStrip IsNot Nothing Then ContextMenuStrip.Renderer = value
            End Set
        End Property

        ''' <summary>
        ''' True: each tab is as wide as its text. False: every tab is TabWidth wide.
        ''' </summary>
        Public Property AutoSizeTabs As Boolean
            Get
                Return _autoSizeTabs
            End Get
            Set(ByVal value As Boolean)
                _autoSizeTabs = value
                SizeMode = If(value, TabSizeMode.Normal, TabSizeMode.Fixed)
            End Set
        End Property

        Public Property TabWidth As Integer
            Get
                Return ItemSize.Width
            End Get
            Set(ByVal value As Integer)
                ItemSize = New Size(value, ItemSize.Height)
            End Set
        End Property

        Public Property TabHeight As Integer
            Get
                Return ItemSize.Height
            End Get
            Set(ByVal value As Integer)
                ItemSize = New Size(ItemSize.Width, value)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            e.Control.BackColor = ContentBackColor
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode
            If HeaderBackColor.A > 0 Then
                Using brush As New SolidBrush(HeaderBackColor)
                    g.FillRectangle(brush, ClientRectangle)
                End Using
            End If
            Dim content As Rectangle = DisplayRectangle
            content.Inflate(BorderWidth, BorderWidth)
            If BorderWidth > 0 Then
                Using pen As New Pen(ContentBorderColor, BorderWidth)
                    g.DrawRectangle(pen, content)
                End Using
            End If
            For index As Integer = 0 To TabCount - 1
                DrawTab(g, index)
            Next
        End Sub

        Private Sub DrawTab(ByVal g As Graphics, ByVal index As Integer)
            Dim r As Rectangle = GetTabRect(index)
            r.Width -= TabSpacing
            Dim selected As Boolean = (index = SelectedIndex)
            Dim hot As Boolean = HotTrack AndAlso index = _hotIndex
            Using brush As New SolidBrush(If(selected, SelectedTabColor, If(hot, HoverTabColor, TabColor)))
                g.FillRectangle(brush, r)
            End Using
            Using pen As New Pen(TabBorderColor)
                g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
            Dim textArea As Rectangle = r
            Dim image As Image = If(selected AndAlso SelectedImage IsNot Nothing, SelectedImage, If(hot AndAlso HoverImage IsNot Nothing, HoverImage, HeaderImage))
            If image IsNot Nothing Then
                g.DrawImage(image, New Rectangle(r.X + 4, r.Y + (r.Height - HeaderImageSize.Height) \ 2, HeaderImageSize.Width, HeaderImageSize.Height))
                textArea.X += HeaderImageSize.Width + 4
                textArea.Width -= HeaderImageSize.Width + 4
            End If
            TextRenderer.DrawText(g, TabPages(index).Text, Font, textArea, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            If selected AndAlso ShowArrow Then
                Dim center As Integer = r.Right + ArrowOffset
                Dim points As Point() = {New Point(center + 2, 4), Point.Empty, Point.Empty}
                RaiseEvent DrawArrow(Me, New TabDrawEventArgs(points, center))
                Dim top As Integer = r.Y + r.Height \ 2 - 2
                Using pen As New Pen(ArrowColor, 2)
                    g.DrawLines(pen, points.Select(Function(p) New Point(p.X, p.Y + top)).ToArray())
                End Using
            End If
            If selected AndAlso ShowFocusRectangle AndAlso Focused Then
                ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -2, -2))
            End If
        End Sub

        Private Function TabAt(ByVal location As Point) As Integer
            For index As Integer = 0 To TabCount - 1
                If GetTabRect(index).Contains(location) Then Return index
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim index As Integer = TabAt(e.Location)
            If index <> _hotIndex Then
                _hotIndex = index
                If HotTrack Then Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _hotIndex = -1
            If HotTrack Then Invalidate()
        End Sub

        ''' <summary>
        ''' Asks the tab's screen to close; the page goes away once the screen has closed, and a
        ''' screen that cancels its closing keeps its tab.
        ''' </summary>
        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim index As Integer = TabAt(e.Location)
            If CloseOnDoubleClick AndAlso index >= 0 AndAlso TypeOf TabPages(index) Is k.DataTableView Then
                DirectCast(TabPages(index), k.DataTableView).CloseContent()
            End If
        End Sub
    End Class
End Namespace
