' Checks whether a MySQL query built around a given value returns at least one row, using a
' connection the caller supplies. The constructor runs the shared bootstrap step before anything
' else.
Namespace Data
    Partial Friend Class RecordChecker
        Public Sub New()
            Prepare()
            ote(Me)
        End Sub

        Public Shared Function QueryExists(ByVal que As Object, ByVal conn As Object) As Boolean
            Dim str As String
            Dim value As String
            Dim comm As MySql.Data.MySqlClient.MySqlCommand
            Dim dr As MySql.Data.MySqlClient.MySqlDataReader
            Dim ch As Boolean
            value = CStr(que)
            If value IsNot Nothing Then
                ' Escaping happens before the value is joined between two lookup-table strings. A
                ' Nothing value skips escaping and joins as empty text.
                value = MySql.Data.MySqlClient.MySqlHelper.EscapeString(value)
            End If
            str = CStr(Localization.StringTable.acbo(30840)) & value & CStr(Localization.StringTable.acbo(11528))
            ' conn must be a MySqlConnection, or CType throws, and it must already be open for
            ' ExecuteReader.
            comm = New MySql.Data.MySqlClient.MySqlCommand(str, CType(conn, MySql.Data.MySqlClient.MySqlConnection))
            dr = comm.ExecuteReader()
            ' Only the first Read matters: any returned row gives True, and the reader is closed
            ' on both branches.
            ch = dr.Read()
            If ch Then
                dr.Close()
                Return True
            Else
                dr.Close()
                Return False
            End If
        End Function

        Friend Shared Sub Prepare()
            Runtime2.Bootstrapper.acdy()
        End Sub
    End Class
End Namespace
