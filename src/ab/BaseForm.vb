Namespace ab
    ''' <summary>
    ''' The base of the program's own-drawn windows: no system border, and the window moves when it
    ''' is dragged by its background. IsReady tells whether the window has finished its start-up work.
    ''' </summary>
    Friend Class BaseForm
        Inherits Form

        Private _dragStart As Point
        Private _dragging As Boolean

        Public Property IsReady As Boolean

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso WindowState <> FormWindowState.Maximized Then
                _dragging = True
                _dragStart = e.Location
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If _dragging Then
                Location = New Point(Location.X + e.X - _dragStart.X, Location.Y + e.Y - _dragStart.Y)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            _dragging = False
            MyBase.OnMouseUp(e)
        End Sub
    End Class
End Namespace
