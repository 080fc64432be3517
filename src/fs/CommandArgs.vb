Namespace fs
    ''' <summary>
    ''' The parts of a database login: server, database, user, password and port.
    ''' </summary>
    Friend Class CommandArgs
        Public taw As String = ""
        Public tax As String = ""
        Public tay As String = ""
        Public taz As String = ""
        Public tba As String = ""

        Public Sub SetCredentials(ByVal user As String, ByVal pw As String)
            tay = user
            taz = pw
        End Sub
    End Class
End Namespace
