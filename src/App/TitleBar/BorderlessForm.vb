Namespace App.TitleBar
    ''' <summary>
    ''' The program's message window: the confirmation window with its caption and message, and
    ''' only the confirm button.
    ''' </summary>
    Friend Class BorderlessForm
        Inherits ExitConfirmation.ConfirmationDialog

        Public Sub New(ByVal message As String, ByVal caption As String)
            MyBase.New(message, caption)
            CommandLink2.Visible = False
        End Sub
    End Class
End Namespace
