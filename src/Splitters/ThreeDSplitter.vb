' A WinForms splitter that paints itself as a gradient bar with a centred row of grip dots and an
' optional outline, oriented by its Dock value. The constructor seeds the colours, dot count and
' angle, then wires dock, system colour and resize events. Property setters and these events call
' Invalidate, so every change reaches OnPaintBackground, which does all the drawing. Docking also
' sets the resize cursor through UpdateCursor.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Namespace Splitters
<Description("3D Splitter"), ToolboxBitmap(GetType(Splitter)), ToolboxItem(True)> Partial Friend Class ThreeDSplitter
    Inherits Splitter
    ''' <summary>
    ''' Backing fields read by OnPaintBackground; the constructor sets their starting values.
    ''' </summary>
    Dim _lightColor, _darkColor, _outlineColor As Color
    Dim _dotCount As Integer
    Dim _gradientAngle As Single
    <Category("MT Kontrol"), Description("Splitter için açık renk"), Browsable(True), DefaultValue(GetType(Color), "ProfessionalColors.SeparatorLight")>
    Public Property LightColor As Color
        Get
            Return _lightColor
        End Get
        Set(value As Color)
            _lightColor = value
            ' Invalidate forces a repaint, so the new colour shows at once; the other setters do
            ' the same.
            Invalidate()
        End Set
    End Property
    <Category("MT Kontrol"), Description("Splitter için koyu renk"), Browsable(True), DefaultValue(GetType(Color), "ProfessionalColors.SeparatorDark")>
    Public Property DarkColor As Color
        Get
            Return _darkColor
        End Get
        Set(value As Color)
            _darkColor = value
            Invalidate()
        End Set
    End Property
    <Category("MT Kontrol"), Description("Splitter dış çizgi rengi"), Browsable(True), DefaultValue(GetType(Color), "ProfessionalColors.SeparatorDark")>
    Public Property OutlineColor As Color
        Get
            Return _outlineColor
        End Get
        Set(value As Color)
            _outlineColor = value
            Invalidate()
        End Set
    End Property
    <Category("MT Kontrol"), Description("Splitter içerisindeki nokta sayısı"), Browsable(True), DefaultValue(5)>
    Public Property DotCount As Integer
        Get
            Return _dotCount
        End Get
        Set(value As Integer)
            _dotCount = value
            Invalidate()
        End Set
    End Property
    <Category("MT Kontrol"), Description("Splitter boyama açısı"), Browsable(True)>
    Public Property GradientAngle As Single
        Get
            Return _gradientAngle
        End Get
        Set(value As Single)
            _gradientAngle = value
            Invalidate()
        End Set
    End Property
    Public Sub New()
        InitializeSplitter(Me)
        _lightColor = ProfessionalColors.SeparatorLight
        _darkColor = ProfessionalColors.SeparatorDark
        _outlineColor = Color.Transparent
        _dotCount = 5
        ' An angle of 90 makes the gradient run from LightColor at the top to DarkColor at the
        ' bottom of the client area.
        _gradientAngle = 90
        Size = New Size(4, 100)
        UpdateCursor()
        AddHandler DockChanged, AddressOf HandleDockChanged
        AddHandler SystemColorsChanged, AddressOf HandleSystemColorsChanged
        AddHandler Resize, AddressOf HandleResize
    End Sub
    ''' <summary>
    ''' Left or Right docking resizes horizontally and Top or Bottom vertically; Fill and None get
    ''' the default cursor.
    ''' </summary>
    Private Sub UpdateCursor()
        Select Case Dock
            Case DockStyle.Left, DockStyle.Right
                Cursor = Cursors.SizeWE
            Case DockStyle.Top, DockStyle.Bottom
                Cursor = Cursors.SizeNS
            Case Else
                Cursor = Cursors.Default
        End Select
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brushEmpty As Brush
        Dim brushFull As Brush
        Dim stepNoktaDouble, stepArakDouble As Integer
        Dim k, l As Integer
        Dim disposeFullBrush, disposeEmptyBrush As Boolean
        MyBase.OnPaintBackground(e)
        Dim r As Rectangle = ClientRectangle
        ' A zero or negative size would leave nothing to paint, so drawing stops here.
        If r.Width <= 0 OrElse r.Height <= 0 Then Return
        brushFull = New SolidBrush(DarkColor)
        brushEmpty = New SolidBrush(LightColor)
        ' Only Left, Right, Top and Bottom docking draws the gradient and dots; Fill and None get
        ' just the base background and the outline.
        If Dock = DockStyle.Left OrElse Dock = DockStyle.Right Then
            Using brushGradient As Brush = New LinearGradientBrush(r, LightColor, DarkColor, GradientAngle)
                e.Graphics.FillRectangle(brushGradient, r)
            End Using
            stepArakDouble = 5
            stepNoktaDouble = 2
            ' Centres DotCount dots spaced 5 pixels apart. For example, Height 100 and DotCount 5
            ' give CInt(75 / 2) = 38, and Width 4 gives X = 2. A DotCount of zero or less skips
            ' the loop below.
            Dim noktaBaslangicY As Integer = CInt((r.Height - DotCount * stepArakDouble) / 2)
            Dim noktaBaslangicX As Integer = CInt(Width / 2)
            With e.Graphics
                For k = 0 To DotCount - 1
                    ' Three 2-pixel squares are stacked with 1-pixel offsets, and each fill paints
                    ' over the ones before it.
                    .FillRectangle(brushFull, noktaBaslangicX, noktaBaslangicY, stepNoktaDouble, stepNoktaDouble)
                    .FillRectangle(brushEmpty, noktaBaslangicX, noktaBaslangicY + 1, stepNoktaDouble, stepNoktaDouble)
                    .FillRectangle(SystemBrushes.GrayText, noktaBaslangicX, noktaBaslangicY - 1, stepNoktaDouble, stepNoktaDouble)
                    noktaBaslangicY += stepArakDouble
                Next
            End With
        ElseIf Dock = DockStyle.Bottom OrElse Dock = DockStyle.Top Then
            Using brushGradient As Brush = New LinearGradientBrush(r, LightColor, DarkColor, GradientAngle)
                e.Graphics.FillRectangle(brushGradient, r)
            End Using
            stepArakDouble = 4
            stepNoktaDouble = 2
            ' Centres dots 4 pixels apart along the width. For example, Width 100 and DotCount 5
            ' give CInt(80 / 2) = 40, and Height 4 gives CInt(1.5) = 2.
            Dim noktaBaslangicX As Integer = CInt((r.Width - DotCount * stepArakDouble) / 2)
            Dim noktaBaslangicY As Integer = CInt((r.Height - 1) / 2)
            With e.Graphics
                For l = 0 To DotCount - 1
                    .FillRectangle(brushFull, noktaBaslangicX, noktaBaslangicY, stepNoktaDouble, stepNoktaDouble)
                    .FillRectangle(brushEmpty, noktaBaslangicX + 1, noktaBaslangicY + 1, stepNoktaDouble, stepNoktaDouble)
                    .FillRectangle(SystemBrushes.GrayText, noktaBaslangicX + 1, noktaBaslangicY, stepNoktaDouble, stepNoktaDouble)
                    noktaBaslangicX += stepArakDouble
                Next
            End With
        End If
        ' With the default Transparent outline colour, this rectangle leaves no visible mark. It
        ' is inset by one pixel so the right and bottom edges stay inside the control.
        Using outlinePen As New Pen(OutlineColor)
            e.Graphics.DrawRectangle(outlinePen, New Rectangle(0, 0, Width - 1, Height - 1))
        End Using
        ' Releases the two solid brushes made for this paint pass. The gradient brush and pen were
        ' already released by their Using blocks.
        disposeFullBrush = TypeOf brushFull Is IDisposable
        If disposeFullBrush Then brushFull.Dispose()
        disposeEmptyBrush = TypeOf brushEmpty Is IDisposable
        If disposeEmptyBrush Then brushEmpty.Dispose()
    End Sub
    Private Sub HandleDockChanged()
        UpdateCursor()
    End Sub
    Private Sub HandleSystemColorsChanged()
        ' Reapplies the system separator colours, replacing any colours set through the
        ' properties. Each setter invalidates the control.
        DarkColor = ProfessionalColors.SeparatorDark
        LightColor = ProfessionalColors.SeparatorLight
    End Sub
    Private Sub HandleResize(e As Object, o As EventArgs)
        ' Repaints after a size change so the dots are centred again.
        Invalidate()
    End Sub
End Class
End Namespace
