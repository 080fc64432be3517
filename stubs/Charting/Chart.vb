' Small working replacement for the chart control of System.Windows.Forms.DataVisualization, whose
' Chart throws NotImplementedException under Mono. Written from the dashboard's calls: named chart
' areas, legends and line series whose points are drawn over a value grid, with the value above each
' point, the axis labels under it and a legend of the series names.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting
    Friend Enum SeriesChartType
        Line = 3
    End Enum

    Friend Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum

    Friend Class Grid
        Public Property LineColor As Color = Color.Black
    End Class

    Friend Class Axis
        ''' <summary>
        ''' IntervalAutoMode, IsLabelAutoFit and LabelAutoFitMaxFontSize are only stored here.
        ''' OnPaint reads none of them, whereas the library uses them to space and fit the axis
        ''' labels.
        ''' </summary>
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public Property TitleFont As Font
        Public ReadOnly Property MajorGrid As New Grid()
    End Class

    Friend Class ChartArea
        Public Property Name As String = ""
        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
    End Class

    Friend Class Legend
        Public Property Name As String = ""
    End Class

    Friend Class DataPoint
        Public Property YValue As Double
        Public Property AxisLabel As String = ""

        Public Sub New(ByVal y As Double)
            YValue = y
        End Sub
    End Class

    ''' <summary>
    ''' A series' points; every change redraws the chart that holds the series.
    ''' </summary>
    Friend Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Owner As Series

        Public Overloads Function Add(ByVal y As Double) As DataPoint
            Dim point As New DataPoint(y)
            MyBase.Add(point)
            Return point
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.InsertItem(index, item)
            Owner?.Redraw()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Redraw()
        End Sub
    End Class

    Friend Class Series
        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        ''' <summary>
        ''' The default chart type is Line in this stub, while the library's Series defaults to
        ''' Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property BorderWidth As Integer = 1
        Public Property IsValueShownAsLabel As Boolean
        Public ReadOnly Property Points As New DataPointCollection()
        Friend Chart As Chart

        Public Sub New()
            Points.Owner = Me
        End Sub

        Friend Sub Redraw()
            Chart?.Invalidate()
        End Sub
    End Class

    Friend Class ChartAreaCollection
        Inherits KeyedCollection(Of String, ChartArea)

        Protected Overrides Function GetKeyForItem(ByVal item As ChartArea) As String
            Return item.Name
        End Function
    End Class

    Friend Class LegendCollection
        Inherits KeyedCollection(Of String, Legend)

        Protected Overrides Function GetKeyForItem(ByVal item As Legend) As String
            Return item.Name
        End Function
    End Class

    Friend Class SeriesCollection
        Inherits KeyedCollection(Of String, Series)

        Friend Owner As Chart

        Protected Overrides Function GetKeyForItem(ByVal item As Series) As String
            Return item.Name
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Series)
            MyBase.InsertItem(index, item)
            item.Chart = Owner
            Owner?.Invalidate()
        End Sub
    End Class

    Friend Class Chart
        Inherits Control
        Implements ISupportInitialize

        ' Line colours given to the series in the order they were added.
        Private Shared ReadOnly Palette As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146)}

        Public ReadOnly Property ChartAreas As New ChartAreaCollection()
        Public ReadOnly Property Legends As New LegendCollection()
        Public ReadOnly Property Series As New SeriesCollection()

        Public Sub New()
            Series.Owner = Me
            BackColor = Color.White
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>
        ''' The top of the value axis: the largest value rounded up to a step of 1, 2 or 5 times a
        ''' power of ten, split into five grid steps.
        ''' </summary>
        Friend Shared Function AxisMaximum(ByVal largest As Double) As Double
            If largest <= 0 Then Return 1
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(largest / 5)))
            For Each factor As Double In {1, 2, 5, 10}
                If factor * magnitude * 5 >= largest Then Return factor * magnitude * 5
            Next
            Return largest
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            If ChartAreas.Count = 0 Then Return
            ' Only the first chart area is drawn, and every series is plotted into it whatever its
            ' ChartArea name says. The library instead draws each area with the series that name
            ' it.
            Dim area As ChartArea = ChartAreas(0)
            Dim drawn As List(Of Series) = Series.Where(Function(s) s.Points.Count > 0).ToList()
            Dim pointCount As Integer = If(drawn.Count = 0, 0, drawn.Max(Function(s) s.Points.Count))
            Dim largest As Double = If(drawn.Count = 0, 0, drawn.SelectMany(Function(s) s.Points).Max(Function(p) p.YValue))
            Dim smallest As Double = If(drawn.Count = 0, 0, Math.Min(0, drawn.SelectMany(Function(s) s.Points).Min(Function(p) p.YValue)))
            Dim top As Double = AxisMaximum(largest)
            Dim bottom As Double = -AxisMaximum(-smallest) * If(smallest < 0, 1, 0)
            ' The X axis TitleFont sets the font of every grid, point and value label here, and
            ' the control's Font is used when TitleFont is unset or unnamed. In the library,
            ' TitleFont styles only the axis title, and labels take LabelStyle.Font.
            Dim labelFont As Font = If(area.AxisX.TitleFont IsNot Nothing AndAlso area.AxisX.TitleFont.Name <> "", area.AxisX.TitleFont, Font)
            Dim legendWidth As Integer = If(Legends.Count > 0, 110, 0)
            Dim plot As New Rectangle(50, 10, Width - 70 - legendWidth, Height - 35)
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Return

            ' Value grid and its labels.
            For stepIndex As Integer = 0 To 5
                Dim value As Double = bottom + (top - bottom) * stepIndex / 5
                Dim y As Integer = plot.Bottom - CInt(plot.Height * stepIndex / 5)
                Using pen As New Pen(area.AxisY.MajorGrid.LineColor)
                    g.DrawLine(pen, plot.Left, y, plot.Right, y)
                End Using
                TextRenderer.DrawText(g, value.ToString("0.##"), labelFont, New Rectangle(0, y - 8, plot.Left - 4, 16), ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            Next
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            If pointCount = 0 Then Return

            Dim slot As Single = CSng(plot.Width / pointCount)
            Dim xOf = Function(index As Integer) plot.Left + slot * (index + 0.5F)
            Dim yOf = Function(value As Double) CSng(plot.Bottom - plot.Height * (value - bottom) / (top - bottom))
            For index As Integer = 0 To pointCount - 1
                Using pen As New Pen(area.AxisX.MajorGrid.LineColor)
                    g.DrawLine(pen, xOf(index), plot.Top, xOf(index), plot.Bottom)
                End Using
                Dim at As Integer = index
                Dim label As String = drawn.Where(Function(s) at < s.Points.Count).Select(Function(s) s.Points(at).AxisLabel).FirstOrDefault(Function(t) t <> "")
                If label Is Nothing Then label = (index + 1).ToString()
                TextRenderer.DrawText(g, label, labelFont, New Rectangle(CInt(xOf(index) - slot / 2), plot.Bottom + 2, CInt(slot), 18), ForeColor, TextFormatFlags.HorizontalCenter)
            Next

            For seriesIndex As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(seriesIndex)
                Dim color As Color = Palette(seriesIndex Mod Palette.Length)
                Dim points As PointF() = s.Points.Select(Function(p, index) New PointF(xOf(index), yOf(p.YValue))).ToArray()
                Using pen As New Pen(color, s.BorderWidth)
                    If points.Length > 1 Then g.DrawLines(pen, points)
                End Using
                If s.IsValueShownAsLabel Then
                    For index As Integer = 0 To points.Length - 1
                        TextRenderer.DrawText(g, s.Points(index).YValue.ToString("0.##"), labelFont, New Point(CInt(points(index).X) - 10, CInt(points(index).Y) - 18), ForeColor)
                    Next
                End If
                ' Once any legend exists, every series gets an entry, whatever its Legend name
                ' says. The library lists each series only in the legend it names.
                If Legends.Count > 0 Then
                    Dim y As Integer = plot.Top + 10 + seriesIndex * 20
                    Using pen As New Pen(color, 3)
                        g.DrawLine(pen, plot.Right + 15, y + 8, plot.Right + 35, y + 8)
                    End Using
                    TextRenderer.DrawText(g, s.Name, Font, New Point(plot.Right + 40, y), ForeColor)
                End If
            Next
        End Sub
    End Class
End Namespace
