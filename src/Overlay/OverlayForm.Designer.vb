Namespace Overlay
    Partial Class OverlayForm
        Inherits System.Windows.Forms.Form

        Private Sub InitializeComponent()
            Me.SuspendLayout()
            Me.ClientSize = New System.Drawing.Size(306, 163)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Name = Localization.StringTable.acbo(10608)
            Me.Text = Localization.StringTable.acbo(10608)
            Me.ResumeLayout(False)
        End Sub
    End Class
End Namespace
