Namespace k
    ''' <summary>
    ''' A tab page that holds one screen: the screen's form fills the page, borderless, and the page
    ''' takes the form's caption. The page leaves its tab control once the form has closed.
    ''' </summary>
    Friend Class DataTableView
        Inherits TabPage

        Private ReadOnly _content As Form

        Public Sub New(ByVal content As Form)
            _content = content
            Text = content.Text
            content.TopLevel = False
            content.FormBorderStyle = FormBorderStyle.None
            content.Dock = DockStyle.Fill
            Controls.Add(content)
            AddHandler content.FormClosed, AddressOf OnContentClosed
            AddHandler content.TextChanged, Sub(sender, e) Text = _content.Text
        End Sub

        Public ReadOnly Property Content As Form
            Get
                Return _content
            End Get
        End Property

        ''' <summary>
        ''' Shows the screen, which raises its Load.
        ''' </summary>
        Friend Sub ShowContent()
            _content.Show()
        End Sub

        ''' <summary>
        ''' Asks the screen to close; the screen may cancel.
        ''' </summary>
        Friend Sub CloseContent()
            _content.Close()
        End Sub

        Private Sub OnContentClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            If Parent IsNot Nothing Then
                DirectCast(Parent, TabControl).TabPages.Remove(Me)
            End If
            Dispose()
        End Sub
    End Class
End Namespace
