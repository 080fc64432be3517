' Stand-in for the program's sign-in web service (a remote service that can't be had here): the
' client that the password change and the phone registration send their data to. Every call is
' refused with an exception, which the callers turn into their fixed failure message.
Namespace Servicephp.BSService
    Friend Module Module1
        Public ws As New SignInService()
    End Module

    Friend Class SignInService
        Public Function add(ByVal data As String, ByVal key As String) As String
            Throw New NotSupportedException("The sign-in service is not available.")
        End Function
    End Class
End Namespace
