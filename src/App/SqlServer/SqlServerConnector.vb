Imports System.Data.SqlClient
Imports System.Data
Namespace App.SqlServer
    ''' <summary>
    ''' Holds one SQL Server connection, with the same members and rules as the MySQL connector.
    ''' </summary>
    Friend Class SqlServerConnector
        ''' <summary>
        ''' Exposed as Object and public, yet TryClose and IsConnected cast it straight to
        ''' SqlClient.SqlConnection, so anything else assigned here makes them throw; TryOpen only
        ''' disposes it when the type matches.
        ''' </summary>
        Public Connection As Object
        Private server As String
        Private database As String
        Private userId As String
        Private password As String
        Private port As String
        Private connectionString As String

        ''' <summary>
        ''' Fields start as empty strings rather than Nothing, so a TryOpen called before
        ''' BuildConnectionString still passes a non-Nothing string to the constructor.
        ''' </summary>
        Public Sub New()
            server = ""
            database = ""
            userId = ""
            password = ""
            port = ""
            connectionString = ""
        End Sub
        ''' <summary>
        ''' Only stores the parts and composes the text; no connection is made until TryOpen reads
        ''' connectionString, so this must be called first.
        ''' </summary>
        Public Sub BuildConnectionString(ByVal serverName As String, ByVal databaseName As String, ByVal userName As String, ByVal userPassword As String, ByVal portNumber As String)
            server = serverName
            database = databaseName
            userId = userName
            password = userPassword
            port = portNumber
            ' Rebuilt from all five parts on each call.
            connectionString = Localization.StringTable.acbo(42290) & server & Localization.StringTable.acbo(9188) & database & Localization.StringTable.acbo(42318) & port & Localization.StringTable.acbo(42356) & userId & Localization.StringTable.acbo(42378) & password & Localization.StringTable.acbo(42402)
        End Sub
        Public Function TryOpen() As Boolean
            ' The previous connection is disposed before it is replaced. An exception from the constructor
            ' is not caught here.
            If TypeOf Connection Is SqlClient.SqlConnection Then
                CType(Connection, SqlClient.SqlConnection).Dispose()
            End If
            ' Even when Open fails below, this new object stays in Connection, so IsConnected then
            ' reports False and the next TryOpen disposes it.
            Connection = New SqlClient.SqlConnection(connectionString)
            Try
                CType(Connection, SqlClient.SqlConnection).Open()
                TryOpen = True
            Catch ex As Exception
                ' The exception is discarded; False is the caller's only sign of failure.
                TryOpen = False
            End Try
        End Function

        ''' <summary>
        ''' Returns True only when an open connection was closed by this call.
        ''' </summary>
        Public Function TryClose() As Boolean
            Dim closed, hasConnection, isOpen As Boolean
            closed = False
            If Not Connection Is Nothing Then
                hasConnection = True
            End If
            If hasConnection Then
                ' Any state other than Open, such as Closed or Broken, leaves the connection
                ' untouched and the call returns False.
                If CType(Connection, SqlClient.SqlConnection).State = ConnectionState.Open Then
                    isOpen = True
                End If
            End If
            If isOpen Then
                ' The object is closed, not disposed or cleared, so a later TryOpen still disposes
                ' it before replacing it.
                CType(Connection, SqlClient.SqlConnection).Close()
                closed = True
            End If
            Return closed
        End Function
        '验证数据库是否连接
        Public Function IsConnected() As Boolean
            Dim hasConnection, isOpen As Boolean
            If Connection IsNot Nothing Then
                hasConnection = True
            End If
            If hasConnection Then
                ' Same check as TryClose but read-only: it never changes the connection state.
                If CType(Connection, SqlClient.SqlConnection).State = ConnectionState.Open Then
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
