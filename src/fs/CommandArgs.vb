Namespace fs
    ''' <summary>
    ''' The parts of a database login: server, database, user, password and port.
    ''' </summary>
    Friend Class CommandArgs
        Public Server As String = ""
        Public Database As String = ""
        Public UserId As String = ""
        Public Password As String = ""
        Public Port As String = ""

        Public Sub SetCredentials(ByVal user As String, ByVal pw As String)
            UserId = user
            Password = pw
        End Sub
    End Class
End Namespace
