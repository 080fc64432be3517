Namespace eu
    ''' <summary>
    ''' One dot of the scrolling progress bar. Each dot trails the one before it; a dot that has
    ''' run past the right edge counts itself once in PassedCount, and Reset puts it back at the start.
    ''' </summary>
    Friend Class ScrollItem
        Public Shared PassedCount As Integer

        Private ReadOnly _index As Integer
        Private _passed As Boolean

        Public Sub New(ByVal index As Integer)
            _index = index
        End Sub

        Public Sub Draw(ByVal e As PaintEventArgs, ByVal offset As Single, ByVal index As Integer, ByVal width As Integer, ByVal height As Integer)
            Dim size As Single = height
            Dim x As Single = offset - index * (size * 2)
            If x > width Then
                If Not _passed Then
                    _passed = True
                    PassedCount += 1
                End If
                Return
            End If
            If x + size < 0 Then Return
            Using brush As New SolidBrush(Color.FromArgb(255 - _index * 40, 60, 140, 200))
                e.Graphics.FillEllipse(brush, x, 0.0F, size, size)
            End Using
        End Sub

        Public Sub Reset()
            _passed = False
            PassedCount = 0
        End Sub
    End Class
End Namespace
