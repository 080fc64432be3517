Namespace fh
    ''' <summary>
    ''' The panel of the own-drawn windows (title bars, side bars, the progress view's halves): a
    ''' double-buffered Panel that may take a transparent background.
    ''' </summary>
    Friend Class CustomPanel
        Inherits Panel

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub
    End Class
End Namespace
