' Stand-in for the registration store that counts the phone registrations made from a machine and
' finds a phone number already registered. Its SQL is not in the source, so this store refuses
' every call: nothing is counted or found.
Namespace bd
    Friend Class ValueComparer
        Private Const Refusal As String = "The registration store is not available."

        Public Shared Function CountRegistrations(ByVal machineCode As String, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection) As Long
            Throw New NotSupportedException(Refusal)
        End Function

        Public Shared Function IsRegistered(ByVal encodedPhone As String, ByVal conn As Global.MySql.Data.MySqlClient.MySqlConnection) As Boolean
            Throw New NotSupportedException(Refusal)
        End Function
    End Class
End Namespace
