' Draws a header strip for a data browser and exposes its look as designer properties in the
' BSProperty category. Setters store values in private fields and push size, visibility, text and
' font straight to the child controls NavTitle, NavTop and NavButtom. The four gradient color
' setters call Refresh, so NavTop_Paint redraws the top bar from ColorLeft, ColorRight and
' lineColorTop. tableName, isPage, pagenum and lineColorButton only store their values in this
' file, and the constructor must create the child controls before any setter touches them.
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports SortDirection = System.Web.UI.WebControls.SortDirection
Namespace App.DataBrowser
Partial Friend Class DataBrowserControl
    Inherits System.Windows.Forms.UserControl

#Region " Variables "
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Backs lineColorTop and is the pen color of the top bar's border; alpha 200 makes it partly
    ''' transparent over the gradient.
    ''' </summary>
    Private _normalColor As Color = Color.FromArgb(200, 96, 155, 173)
    ''' <summary>
    ''' Backs lineColorButton; nothing in this file reads it other than that property.
    ''' </summary>
    Private _hoverColor As Color = Color.FromArgb(200, 96, 155, 173)
    ''' <summary>
    ''' Left end of the top bar's gradient, read by NavTop_Paint through ColorLeft.
    ''' </summary>
    Private _activeColor As Color = Color.FromArgb(191, 197, 202)
    ''' <summary>
    ''' Right end of the top bar's gradient, read through ColorRight.
    ''' </summary>
    Private _selectedColor As Color = Color.FromArgb(245, 251, 251)
    ''' <summary>
    ''' Backs ColorButtomLeft; its setter repaints the control when the value changes.
    ''' </summary>
    Private _borderColor As Color = Color.FromArgb(191, 197, 202)
    Private _textColor As Color = Color.FromArgb(245, 251, 251)
    ''' <summary>
    ''' Backs isShowTop and mirrors NavTop.Visible.
    ''' </summary>
    Private _isLoaded As Boolean = True
    ''' <summary>
    ''' Backs isShowButtom and mirrors NavButtom.Visible.
    ''' </summary>
    Private _isBusy As Boolean = True
    ''' <summary>
    ''' Backs TopHeight, so the top bar starts at 30 pixels.
    ''' </summary>
    Private _pageIndex As Integer = 30
    ''' <summary>
    ''' Backs ButtomHeight, so the bottom bar starts at 40 pixels.
    ''' </summary>
    Private _pageSizeValue As Integer = 40
    ''' <summary>
    ''' Backs TextTitle; it is typed Object but only ever holds a String, so the DirectCast calls in
    ''' TextTitle succeed.
    ''' </summary>
    Private _cachedPages As Object = ""
    ''' <summary>
    ''' Backs Font1; the font family comes from the string table and the size is 9 points.
    ''' </summary>
    Private _filterValue As Object = New Font(Localization.StringTable.acbo(13906), 9.0!)
    ''' <summary>
    ''' Backs ForeColor1, the title text color, which starts as black.
    ''' </summary>
    Private _backColor As Color = Color.FromArgb(0, 0, 0)
    ''' <summary>
    ''' Backs pagenum, which starts at 60000.
    ''' </summary>
    Private _totalBytes As Long = 60000L
    ''' <summary>
    ''' Backs isPage, which starts as True.
    ''' </summary>
    Private _isDirty As Boolean = True
    ''' <summary>
    ''' Backs tableName.
    ''' </summary>
    Private _sortKey As Object = ""
    Private _currentPage As Integer = 0
    Private _columnIndex As Integer = 1
    Private _rowCount As Integer = 0
    ''' <summary>
    ''' Field initializers run in declaration order, so pagenum already reads 60000 here and CInt
    ''' gives 60000. Later changes to pagenum do not update this field.
    ''' </summary>
    Private _pageSize As Integer = CInt(pagenum)
    Private _selectStatement As Object = ""
    Private _displayColumns As Object = ""
    Private _filterCondition As Object = ""
    Private _primaryKey As Object = ""
    ''' <summary>
    ''' Uses the SortDirection enum imported from System.Web.UI.WebControls and starts ascending.
    ''' </summary>
    Private _sortOrder As SortDirection = SortDirection.Ascending
    Private _autoNumber As Boolean = False
#End Region
#Region " Constructors & Funtions "
    ''' <summary>
    ''' InitializeComponent creates NavTop, NavButtom and NavTitle, which the property setters below
    ''' write to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region " -= Day By Day =- "

#Region " Properties "
    <Description("表格名称.")>
    <Category("BSProperty")>
    Public Property tableName() As String
        Get
            Return DirectCast(_sortKey, String)
        End Get
        Set(ByVal value As String)
            _sortKey = value
        End Set
    End Property
    <Description("是否开启分页.")>
    <Category("BSProperty")>
    Public Property isPage() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
        End Set
    End Property
    <Category("BSProperty")>
    <Description("底部线条颜色.")>
    Public Property lineColorButton() As Color
        Get
            Return _hoverColor
        End Get
        Set(ByVal value As Color)
            _hoverColor = value
        End Set
    End Property
    <Description("顶部线条颜色.")>
    <Category("BSProperty")>
    Public Property lineColorTop() As Color
        Get
            Return _normalColor
        End Get
        Set(ByVal value As Color)
            _normalColor = value
        End Set
    End Property
    <Category("BSProperty")>
    <Description("分页数.")>
    Public Property pagenum() As Long
        Get
            Return _totalBytes
        End Get
        Set(ByVal value As Long)
            _totalBytes = value
        End Set
    End Property
    <Category("BSProperty")>
    <Description("显示字体颜色.")>
    Public Property ForeColor1() As Color
        Get
            Return _backColor
        End Get
        Set(ByVal value As Color)
            _backColor = value
            ' Applies the new color to the title right away instead of waiting for a repaint.
            Me.NavTitle.ForeColor = _backColor
        End Set
    End Property
    <Description("显示字体.")>
    <Category("BSProperty")>
    Public Property Font1() As Font
        Get
            Return DirectCast(_filterValue, Font)
        End Get
        Set(ByVal value As Font)
            _filterValue = value
            ' The title font changes immediately. The same Font object is shared, not copied.
            Me.NavTitle.Font = DirectCast(_filterValue, Font)
        End Set
    End Property
    <Category("BSProperty")>
    <Description("顶部显示的文字.")>
    Public Property TextTitle() As String
        Get
            Return DirectCast(_cachedPages, String)
        End Get
        Set(ByVal value As String)
            ' The value is applied only when it differs. VB string comparison treats Nothing and
            ' "" as equal, so setting Nothing while the title is "" changes nothing.
            Dim wFontChanged As Boolean = (DirectCast(_cachedPages, String) <> value)
            If wFontChanged Then
                _cachedPages = value
                Me.NavTitle.Text = DirectCast(_cachedPages, String)
            End If
        End Set
    End Property
    <Category("BSProperty")>
    <Description("底部渐变条的高度.")>
    Public Property ButtomHeight() As Integer
        Get
            Return _pageSizeValue
        End Get
        Set(ByVal value As Integer)
            Dim wFontChanged As Boolean = (_pageSizeValue <> value)
            If wFontChanged Then
                _pageSizeValue = value
                ' Resizing NavButtom directly lets layout follow the new height.
                Me.NavButtom.Height = _pageSizeValue
            End If
        End Set
    End Property
    <Description("顶部渐变条的高度.")>
    <Category("BSProperty")>
    Public Property TopHeight() As Integer
        Get
            Return _pageIndex
        End Get
        Set(ByVal value As Integer)
            Dim wFontChanged As Boolean = (_pageIndex <> value)
            If wFontChanged Then
                _pageIndex = value
                Me.NavTop.Height = _pageIndex
            End If
        End Set
    End Property
    <Description("顶部渐变条左边颜色.")>
    <Category("BSProperty")>
    Public Property ColorLeft() As Color
        Get
            Return _activeColor
        End Get
        Set(ByVal value As Color)
            Dim wFontChanged As Boolean = (_activeColor <> value)
            If wFontChanged Then
                _activeColor = value
                ' Refresh repaints the control and its children at once, so NavTop_Paint picks up
                ' the new gradient color.
                Me.Refresh()
            End If
        End Set
    End Property
    <Description("顶部渐变条右边颜色.")>
    <Category("BSProperty")>
    Public Property ColorRight() As Color
        Get
            Return _selectedColor
        End Get
        Set(ByVal value As Color)
            Dim wFontChanged As Boolean = (_selectedColor <> value)
            If wFontChanged Then
                _selectedColor = value
                Me.Refresh()
            End If
        End Set
    End Property
    <Description("底部渐变条左边颜色.")>
    <Category("BSProperty")>
    Public Property ColorButtomLeft() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            Dim wFontChanged As Boolean = (_borderColor <> value)
            If wFontChanged Then
                _borderColor = value
                Me.Refresh()
            End If
        End Set
    End Property
    <Category("BSProperty")>
    <Description("底部渐变条右边颜色.")>
    Public Property ColorButtomRight() As Color
        Get
            Return _textColor
        End Get
        Set(ByVal value As Color)
            Dim wFontChanged As Boolean = (_textColor <> value)
            If wFontChanged Then
                _textColor = value
                Me.Refresh()
            End If
        End Set
    End Property
    <Description("是否显示顶部渐变条.")>
    <Category("BSProperty")>
    Public Property isShowTop() As Boolean
        Get
            Return _isLoaded
        End Get
        Set(ByVal value As Boolean)
            Dim wFontChanged As Boolean = (_isLoaded <> value)
            If wFontChanged Then
                _isLoaded = value
                ' Hiding NavTop also stops its Paint handler from drawing.
                Me.NavTop.Visible = _isLoaded
            End If
        End Set
    End Property
    <Description("是否显示底部渐变条.")>
    <Category("BSProperty")>
    Public Property isShowButtom() As Boolean
        Get
            Return _isBusy
        End Get
        Set(ByVal value As Boolean)
            Dim wFontChanged As Boolean = (_isBusy <> value)
            If wFontChanged Then
                _isBusy = value
                Me.NavButtom.Visible = _isBusy
            End If
        End Set
    End Property
#End Region

#Region "函数"
    ''' <summary>
    ''' Repaints the whole top bar each time NavTop is painted: a near-white clear, then a
    ''' horizontal gradient, then a one-pixel border.
    ''' </summary>
    Private Sub NavTop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles NavTop.Paint
        Dim NewGrph As Graphics
        Dim pen1 As Pen
        Dim rectangle1 As Rectangle
        Dim gradientBrush As System.Drawing.Drawing2D.LinearGradientBrush
        NewGrph = e.Graphics
        pen1 = New Pen(_normalColor, 1.0!)
        ' The width is one less than the control's width so the border's right edge lands on the
        ' last visible column. For example, a width of 200 gives a rectangle from x 0 to 199.
        rectangle1 = New Rectangle(0, 0, Me.NavTop.Width - 1, Me.NavTop.Height)
        ' The gradient runs from ColorLeft at x 0 to ColorRight at the right edge.
        ' LinearGradientBrush throws if the rectangle's width or height is zero, for example when
        ' NavTop is 1 pixel wide.
        gradientBrush = New LinearGradientBrush(rectangle1, Me.ColorLeft, Me.ColorRight, LinearGradientMode.Horizontal)
        With NewGrph
            ' Clearing first means earlier drawing never shows through the partly transparent
            ' border.
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver
            .CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
            .InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = PixelOffsetMode.HighSpeed
            .SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            ' The fill must come before the border so the border stays on top.
            .FillRectangle(gradientBrush, rectangle1)
            .DrawRectangle(pen1, rectangle1)
        End With
        ' The brush and pen are created on every paint, so they are disposed here. The Graphics
        ' object belongs to the event and is left alone.
        gradientBrush.Dispose()
        pen1.Dispose()
    End Sub
#End Region

#Region " Events "
#End Region

#End Region

End Class
End Namespace
