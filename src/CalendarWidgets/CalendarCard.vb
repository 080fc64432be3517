' A date card control that paints today's month name, day number and weekday, reading the system
' clock each time it paints. Panel1 is filled and outlined in the single color held by TextColor.
' Panel2 draws the three date texts, each placed from its measured size. Icon shows its image as
' Panel3's background, and Caption reads and writes Label1's text directly. Resizing Panel2
' repaints the whole control, so the text positions are recomputed for the new size.
Imports System.ComponentModel

Namespace CalendarWidgets
Friend Class CalendarCard

    ''' <summary>
    ''' Backs TextColor and is the only color used for Panel1's fill and border. The default is RGB
    ''' 80,200,200.
    ''' </summary>
    Private _billColor As Color = Color.FromArgb(80, 200, 200)
    Private _image As Image

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    ''' <summary>
    ''' 图标.
    ''' </summary>
    <Category("BSProperty")> _
   <Description("图标.")> Public Property Icon() As Image
        Get
            Return _image
        End Get
        Set(ByVal value As Image)
            _image = value
            ' The image is kept in _image for the getter and is also handed to Panel3, which
            ' displays it right away.
            Panel3.BackgroundImage = _image
        End Set
    End Property

    ''' <summary>
    ''' 文本说明.
    ''' </summary>
    <Description("文本说明."), Category("BSProperty")> _
   Public Property TextColor() As Color
        Get
            Return _billColor
        End Get
        Set(ByVal value As Color)
            ' Nothing invalidates here, so a new color shows only the next time Panel1 paints.
            _billColor = value
        End Set
    End Property

    ''' <summary>
    ''' 文本说明.
    ''' </summary>
    <Category("BSProperty")> _
   <Description("文本说明.")> Public Property Caption() As String
        Get
            ' There is no backing field, so the caption is whatever Label1 holds at the moment.
            Return Label1.Text
        End Get
        Set(ByVal value As String)
            Label1.Text = value
        End Set
    End Property


    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim g As Graphics = e.Graphics
        Dim pen As New Pen(_billColor, 1)
        ' One pixel is subtracted so the 1-pixel border's right and bottom edges fall inside the
        ' panel. For a 100x50 panel the rectangle is 0,0,99,49.
        Dim rect As New Rectangle(0, 0, Panel1.Width - 1, Panel1.Height - 1)
        ' Both gradient stops use the same color, so the fill comes out as a solid block and the
        ' gradient mode has no visible effect.
        Dim colorBrush As New System.Drawing.Drawing2D.LinearGradientBrush(rect, _billColor, _billColor, Drawing2D.LinearGradientMode.BackwardDiagonal)
        With g
            ' Clearing first gives a uniform near-white background under the fill.
            .Clear(Color.FromArgb(250, 250, 250))
            .CompositingMode = Drawing2D.CompositingMode.SourceOver
            .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            .PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .FillRectangle(colorBrush, rect)
            .DrawRectangle(pen, rect)
        End With
        ' The brush and pen hold native GDI+ handles, so they are released here once drawing is
        ' done.
        colorBrush.Dispose()
        pen.Dispose()

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        ' Each of the three text blocks sits in its own Try with an empty Catch. A failure in one
        ' block draws nothing for that block but leaves the others unaffected.
        Try
            Dim g As Graphics = e.Graphics
            Using monthFont As New Font("黄晶", 18, FontStyle.Bold)
                ' getMonth is called once to measure and again to draw, and each call reads Now
                ' separately.
                Dim size As SizeF = g.MeasureString(getMonth(), monthFont)
                ' Centers the text inside Panel2. With a width of 200 and text 120 wide, X is 100
                ' - 60 = 40. Y stays fixed 5 pixels from the top.
                Dim X As Single = Panel2.Width / 2 - size.Width / 2
                Dim Y As Single = 5
                Dim drawFormat As New StringFormat
                drawFormat.Alignment = StringAlignment.Center
                drawFormat.LineAlignment = StringAlignment.Center
                Dim r As New RectangleF(X, Y, size.Width, size.Height)
                Using totalBrush As New SolidBrush(Color.Black)
                    g.DrawString(getMonth(), monthFont, totalBrush, r, drawFormat)
                End Using
            End Using

        Catch ex As Exception
        End Try

        Try
            Dim g As Graphics = e.Graphics
            Using dayFont As New Font("黄晶", 40, FontStyle.Bold)
                Dim size As SizeF = g.MeasureString(Now.Day.ToString, dayFont)
                ' Centers against the whole control's width, not Panel2's.
                Dim X As Single = Me.Width / 2 - size.Width / 2
                ' Centers vertically. With a Panel2 height of 150 and text 60 high, Y is 75 - 30 =
                ' 45.
                Dim Y As Single = Panel2.Height / 2 - size.Height / 2
                Dim drawFormat As New StringFormat
                drawFormat.Alignment = StringAlignment.Center
                drawFormat.LineAlignment = StringAlignment.Center
                Dim r As New RectangleF(X, Y, size.Width, size.Height)
                Using totalBrush As New SolidBrush(Color.Black)
                    g.DrawString(Now.Day.ToString, dayFont, totalBrush, r, drawFormat)
                End Using
            End Using

        Catch ex As Exception
        End Try

        Try
            Dim g As Graphics = e.Graphics
            Using weekFont As New Font("黄晶", 15, FontStyle.Bold)
                ' DayOfWeek.ToString yields the enum member's name, such as Monday, whatever the
                ' current culture.
                Dim size As SizeF = g.MeasureString(Now.DayOfWeek.ToString, weekFont)
                Dim X As Single = Me.Width / 2 - size.Width / 2
                ' Anchors the text 10 pixels above Panel2's bottom. With a height of 150 and text
                ' 25 high, Y is 115.
                Dim Y As Single = Panel2.Height - size.Height - 10
                Dim drawFormat As New StringFormat
                drawFormat.Alignment = StringAlignment.Center
                drawFormat.LineAlignment = StringAlignment.Center
                Dim r As New RectangleF(X, Y, size.Width, size.Height)
                Using totalBrush As New SolidBrush(Color.Black)
                    g.DrawString(Now.DayOfWeek.ToString, weekFont, totalBrush, r, drawFormat)
                End Using
            End Using

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Maps the current month number to an uppercase English month name used as the card's heading.
    ''' </summary>
    Private Function getMonth() As String
        Dim temp As String

        Select Case Now.Month
            Case 1
                temp = "JANUARY "
            Case 2
                temp = "FEBRUARY "
            Case 3
                temp = "MARCH "
            Case 4
                temp = "APRIL "
            Case 5
                temp = "MAY"
            Case 6
                temp = "JUNE"
            Case 7
                temp = "JULY "
            Case 8
                temp = "AUGUST "
            Case 9
                temp = "SEPTEMBER "
            Case 10
                temp = "OCTOBER "
            Case 11
                temp = "NOVEMBER "
            Case 12
                temp = "DECEMBER "
            Case Else
                temp = "JANUARY "
        End Select

        Return temp

    End Function

    Private Sub Panel2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel2.Resize
        ' Refresh invalidates and repaints at once, so the centered positions are recomputed from
        ' the new size.
        Me.Refresh()
    End Sub


End Class
End Namespace
