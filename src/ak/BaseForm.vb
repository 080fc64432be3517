Namespace ak
    ''' <summary>
    ''' The own-drawn base window of the dialogs, with a switch for whether the user may resize it.
    ''' </summary>
    Friend Class BaseForm
        Inherits ab.BaseForm

        Public Property CanResize As Boolean = True

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If Not CanResize Then
                MaximizeBox = False
                MinimumSize = Size
                MaximumSize = Size
            End If
            MyBase.OnLoad(e)
        End Sub
    End Class
End Namespace
