' Small working replacement for the XPanderList control (a third-party collapsible list that is not
' here), written from its one caller, the help wizard: a scrolling container for the rows docked in
' it, its background painted as a gradient from BackColorLight to BackColorDark.
Imports System.Drawing.Drawing2D

Namespace XPanderControl
    Friend Class XPanderList
        Inherits Panel

        Private _backColorDark As Color = SystemColors.Control
        Private _backColorLight As Color = SystemColors.Control

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public Property BackColorDark As Color
            Get
                Return _backColorDark
            End Get
            Set(ByVal value As Color)
                _backColorDark = value
                Invalidate()
            End Set
        End Property

        Public Property BackColorLight As Color
            Get
                Return _backColorLight
            End Get
            Set(ByVal value As Color)
                _backColorLight = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If ClientRectangle.Width = 0 OrElse ClientRectangle.Height = 0 Then Return
            Using brush As New LinearGradientBrush(ClientRectangle, _backColorLight, _backColorDark, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brush, ClientRectangle)
            End Using
        End Sub
    End Class
End Namespace
