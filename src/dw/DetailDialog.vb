' Stand-in for the renewal (purchase) dialog. The billing service behind it is not in the source, so
' this dialog renews nothing: it says so, and whatever the user does it closes unpaid (Cancel).
Namespace dw
    Friend Class DetailDialog
        Inherits Form

        Private WithEvents CloseButton As New Button()

        Public Sub New()
            Dim message As New Label()
            message.Text = "Renewal is not available."
            message.Dock = DockStyle.Fill
            message.TextAlign = ContentAlignment.MiddleCenter
            CloseButton.Text = "OK"
            CloseButton.Dock = DockStyle.Bottom
            CloseButton.DialogResult = DialogResult.Cancel
            Controls.Add(message)
            Controls.Add(CloseButton)
            AcceptButton = CloseButton
            CancelButton = CloseButton
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(300, 120)
        End Sub
    End Class
End Namespace
