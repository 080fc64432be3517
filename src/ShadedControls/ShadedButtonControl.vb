' Draws a small glyph button whose face is either a bar-over-triangle drop-down marker or an
' X-shaped cross, centered in the control and painted in ForeColor. The constructor turns on
' transparent background support and seeds the three shade colors from system colors. Each color's
' ShouldSerialize and Reset pair follows the designer convention, so only values that differ from
' those system defaults are persisted. Mouse enter and leave flip a hover flag and invalidate, and
' the DrawStyle and ToolStripRenderMode setters also invalidate, so each change reaches OnPaint
' through a repaint.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace ShadedControls
Partial Class ShadedButtonControl
    ''' <summary>
    ''' True while the pointer is over the control; both handlers that change it also request a
    ''' repaint.
    ''' </summary>
    Dim _mouseOver As Boolean = False

    Public Sub New()
        InitializeComponent()
        SuspendLayout()
        ' The SupportsTransparentBackColor style must be enabled before BackColor is set to
        ' Transparent, because WinForms rejects a transparent back color otherwise.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        ' Seeds the color fields with their system defaults, so the ShouldSerialize functions
        ' return False for a freshly created control.
        ResetLightColor()
        ResetDarkColor()
        ResetDarkDarkColor()
        ResumeLayout()
    End Sub

    Private _tsrMode As ToolStripRenderMode

    Friend Property ToolStripRenderMode() As ToolStripRenderMode
        Get
            Return _tsrMode
        End Get
        Set(value As ToolStripRenderMode)
            _tsrMode = value
            Invalidate()
        End Set
    End Property

    Dim _drawStyle As ShadeStyle
    Public Property DrawStyle() As ShadeStyle
        Get
            Return _drawStyle
        End Get
        Set(value As ShadeStyle)
            _drawStyle = value
            Invalidate()
        End Set
    End Property

    Dim _BackColor As Color
    <Browsable(True)>
    <Category("Appearance")>
    Public Property LightColor() As Color
        Get
            Return _BackColor
        End Get
        Set(value As Color)
            _BackColor = value
        End Set
    End Property
    ''' <summary>
    ''' Baseline that ShouldSerializeLightColor compares against and that ResetLightColor restores.
    ''' </summary>
    Private ReadOnly _default As Color = SystemColors.ControlLightLight
    Public Function ShouldSerializeLightColor() As Boolean
        Return _BackColor <> _default
    End Function

    Public Sub ResetLightColor()
        _BackColor = _default
    End Sub


    Dim _Forecolor As Color
    <Browsable(True)>
    <Category("Appearance")>
    Public Property DarkColor() As Color
        Get
            Return _Forecolor
        End Get
        Set(value As Color)
            _Forecolor = value
        End Set
    End Property
    Private ReadOnly _forecolor2 As Color = SystemColors.ControlDark
    Public Function ShouldSerializeDarkColor() As Boolean
        Return _Forecolor <> _forecolor2
    End Function

    Public Sub ResetDarkColor()
        _Forecolor = _forecolor2
    End Sub

    Dim _DisForecolor As Color
    <Browsable(True)>
    <Category("Appearance")>
    Public Property DarkDarkColor() As Color
        Get
            Return _DisForecolor
        End Get
        Set(value As Color)
            _DisForecolor = value
        End Set
    End Property
    Private ReadOnly _DisablehanceColor As Color = SystemColors.ControlDarkDark
    Public Function ShouldSerializeDarkDarkColor() As Boolean
        Return _DisForecolor <> _DisablehanceColor
    End Function

    Public Sub ResetDarkDarkColor()
        _DisForecolor = _DisablehanceColor
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim gr = e.Graphics
        ' The triangle spans x 0 to 11 and y 0 to 6. The twelve-point cross outline spans x 0 to
        ' 10 and y 0 to 8.
        Dim triangle As Point() = New Point() {New Point(0, 0), New Point(11, 0), New Point(5, 6)}
        Dim cross As Point() = New Point() {New Point(0, 0), New Point(2, 0), New Point(5, 3), New Point(8, 0), New Point(10, 0), New Point(6, 4), New Point(10, 8), New Point(8, 8), New Point(5, 5), New Point(2, 8), New Point(0, 8), New Point(4, 4)}
        Dim r = New Rectangle()
        r.Size = New Size(Width - 1, Height - 1)

        If _mouseOver Then
            gr.SmoothingMode = SmoothingMode.AntiAlias
            gr.SmoothingMode = SmoothingMode.Default
        End If

        Dim path As New GraphicsPath
        Dim matrix As New Matrix
        Dim brush As New SolidBrush(ForeColor)
        ' Offsets center an 11-pixel box, and CInt rounds halves to even. Width 21 gives 5, width
        ' 22 gives 5.5, which rounds to 6, and width 20 gives 4.5, which rounds to 4. The vertical
        ' offset is one pixel lower, so Height 21 gives 6.
        Dim xsjx As Integer = CInt((Width - 11) / 2.0)
        Dim ysxj As Integer = CInt((Height - 11) / 2.0 + 1)

        ' An 11 by 2 bar is drawn at the offset, then the triangle is shifted 3 pixels below it,
        ' leaving a one-pixel gap. For a 21 by 21 control, the bar covers rows 6 to 7 and the
        ' triangle rows 9 to 15.
        If _drawStyle = ShadeStyle.DropDown Then
            gr.FillRectangle(brush, xsjx, ysxj, 11, 2)
            path.AddPolygon(triangle)
            matrix.Translate(xsjx, ysxj + 3)
            path.Transform(matrix)
            gr.FillPolygon(brush, path.PathPoints)
        Else
            path.AddPolygon(cross)
            matrix.Translate(xsjx, ysxj)
            path.Transform(matrix)
            ' The cross is outlined and then filled in the same color, so both its edge pixels and
            ' its interior are painted.
            Using pen As New Pen(ForeColor)
                gr.DrawPolygon(pen, path.PathPoints)
            End Using
            gr.FillPolygon(brush, path.PathPoints)
        End If

        path.Dispose()
        matrix.Dispose()
        brush.Dispose()
    End Sub

    Private Sub ShadedButtonControl_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        _mouseOver = True
        Invalidate()
    End Sub

    Private Sub ShadedButtonControl_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        _mouseOver = False
        Invalidate()
    End Sub

End Class
End Namespace
