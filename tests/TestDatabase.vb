Imports MySql.Data.MySqlClient

' The test database that tests/run starts (its connection string is in APP_TEST_DB), for the tests
' that open their own connection.
Friend Module TestDatabase
    Function Open() As MySqlConnection
        Dim conn As New MySqlConnection(Environment.GetEnvironmentVariable("APP_TEST_DB"))
        conn.Open()
        Return conn
    End Function

    ' Behind the login (README): the whole connection string in the login's first part gives each
    ' screen and worker a working connection of its own. The caller gives back the login before.
    Sub LogIn()
        aj.AppContext.UserConnectionArgs = New fs.CommandArgs() With {.Server = Environment.GetEnvironmentVariable("APP_TEST_DB")}
    End Sub

    Sub Run(ByVal conn As MySqlConnection, ByVal sql As String, ParamArray values() As Object)
        Dim cmd As New MySqlCommand(sql, conn)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        cmd.ExecuteNonQuery()
    End Sub
End Module
