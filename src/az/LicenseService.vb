' Stand-in for the licence store that binds an account to the machine it signs in from. Its SQL is
' not in the source, so this store refuses every call: no account is bound, verified or read.
Namespace az
    Friend Class LicenseService
        Private Const Refusal As String = "The licence store is not available."

        Public Shared Function FetchRecord(ByVal account As String, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection) As App.Profiles.AccountProfile
            Throw New NotSupportedException(Refusal)
        End Function

        Public Shared Function VerifyAccount(ByVal account As String, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection) As Boolean
            Throw New NotSupportedException(Refusal)
        End Function

        Public Shared Sub ValidateLicense(ByVal account As String, ByVal machineId As String, ByVal serverTime As Date, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection)
            Throw New NotSupportedException(Refusal)
        End Sub

        Public Shared Sub SaveRecord(ByVal profile As App.Profiles.AccountProfile, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection)
            Throw New NotSupportedException(Refusal)
        End Sub
    End Class
End Namespace
