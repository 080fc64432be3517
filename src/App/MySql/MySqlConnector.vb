' Holds one MySQL connection for the app. BuildConnectionString records the server, port,
' database, user and password, and assembles a connection string from string-table fragments
' interleaved with those values. TryOpen then creates a MySqlConnection from that string and opens
' it. TryClose and IsConnected inspect the shared Connection field and expect it to hold a
' MySqlConnection or Nothing. Calls must go build, then open, and a later build only takes effect
' at the next TryOpen.
Imports MySql.Data.MySqlClient
Imports System.Data
Namespace App.MySql
Friend Class MySqlConnector
    ''' <summary>
    ''' Typed as Object, but every method that reads it casts it to MySqlConnection, so assigning
    ''' any other type makes TryClose and IsConnected throw InvalidCastException.
    ''' </summary>
    Public Connection As Object
    Private server As String
    Private database As String
    Private userId As String
    Private password As String
    Private port As String
    Private connectionString As String

    ''' <summary>
    ''' Every field starts empty, so one of the BuildConnectionString overloads must run before
    ''' TryOpen.
    ''' </summary>
    Public Sub New()
        server = ""
        database = ""
        userId = ""
        password = ""
        port = ""
        connectionString = ""
    End Sub
    Public Sub BuildConnectionString(ByVal serverName As String, ByVal databaseName As String, ByVal userName As String, ByVal userPassword As String, ByVal portNumber As String)
        server = serverName
        database = databaseName
        userId = userName
        password = userPassword
        port = portNumber
        ' Fragments from the string table alternate with the values in a fixed order: server,
        ' port, database, user, then password last. Each value is inserted as given.
        connectionString = Localization.StringTable.acbo(40868) & server & Localization.StringTable.acbo(40966) & port & Localization.StringTable.acbo(42256) & database & Localization.StringTable.acbo(40894) & userId & Localization.StringTable.acbo(42272) & (Localization.StringTable.acbo(42278) & password)
    End Sub
    ''' <summary>
    ''' Same assembly as the other overload, with the five values read from the argument object's
    ''' properties instead of parameters.
    ''' </summary>
    Public Sub BuildConnectionString(ByVal args As fs.CommandArgs)
        server = args.Server
        database = args.Database
        userId = args.UserId
        password = args.Password
        port = args.Port
        connectionString = Localization.StringTable.acbo(40868) & server & Localization.StringTable.acbo(40966) & port & Localization.StringTable.acbo(42256) & database & Localization.StringTable.acbo(40894) & userId & Localization.StringTable.acbo(42272) & (Localization.StringTable.acbo(42278) & password)
    End Sub
    Public Function TryOpen() As Boolean
        ' Each call puts a new connection object in the field, so the most recent connection
        ' string decides what Connection holds.
        Connection = New MySqlConnection(connectionString)
        Try
            CType(Connection, MySqlConnection).Open()
            TryOpen = True
        Catch ex As Exception
            TryOpen = False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when a connection exists, its State is Open and Close was called. A
    ''' Nothing or non-open connection gives False and is left untouched.
    ''' </summary>
    Public Function TryClose() As Boolean
        Dim closed, hasConnection, isOpen As Boolean
        closed = False
        If Not Connection Is Nothing Then
            hasConnection = True
        End If
        If hasConnection Then
            If CType(Connection, MySqlConnection).State = ConnectionState.Open Then
                isOpen = True
            End If
        End If
        If isOpen Then
            CType(Connection, MySqlConnection).Close()
            closed = True
        End If
        Return closed
    End Function
    ''' <summary>
    ''' Applies the same checks as TryClose without closing anything, so it is True only for a
    ''' non-Nothing connection whose State is Open.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Dim hasConnection, isOpen As Boolean
        If Connection IsNot Nothing Then
            hasConnection = True
        End If
        If hasConnection Then
            If CType(Connection, MySqlConnection).State = ConnectionState.Open Then
                isOpen = True
            End If
        End If
        If isOpen Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
