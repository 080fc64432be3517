' Dialog that fills one label from the numbered string table when it loads, closes from either of
' two controls, and hands a second table string to Process.Start when its link is clicked.
Namespace BillingDialogs
Friend Class AboutForm

    Private Sub 用户反馈_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Label8.Text = Localization.StringTable.acbo(28674)
    End Sub

    Private Sub PngButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PngButton1.Click
        Me.Close()
    End Sub

    Private Sub CommandLink1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandLink1.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Process.Start opens the string through the shell's registered handler; a start failure
        ' raises an exception, which is not caught here.
        Process.Start(Localization.StringTable.acbo(28710))
    End Sub

End Class
End Namespace
