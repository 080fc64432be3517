' Sends connect, test, close and status calls to one of three connector objects, chosen by the
' mode passed to the constructor and held in db_type. The constructor creates all three
' connectors, but each dispatch method calls only the one matching db_type and returns False for
' any other mode value. The typed getters hand out a connector's connection only when that
' connector belongs to the selected mode.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Namespace DataAccess2
Friend Class ConnectionManager

    Private sql_txt1 As String
    Private sql_txt2 As String
    Private sql_txt3 As String
    Private sql_txt4 As String
    Private sql_txt5 As String
    Private sql_txt6 As String

    'sql:1 mysql:2 oledb:3
    Private db_type As Long

    '创建 .SqlConnection，.MySqlConnection，.OleDbConnection 用于执行
    Public SqlServerClient As App.SqlServer.SqlServerConnector
    Public MySqlClient As App.MySql.MySqlConnector
    Public OleDbClient As DataAccess.OleDb.OleDbClient


    ''' <summary>
    ''' The mode defaults to 1 and is stored as a Long, so values outside 1 to 3 are accepted here
    ''' and make every later dispatch return False or Nothing.
    ''' </summary>
    Public Sub New(Optional ByVal dype As JobCatalog.JobMode = 1)
        runSet(Me)
        sql_txt1 = ""
        sql_txt2 = ""
        sql_txt3 = ""
        sql_txt4 = ""
        sql_txt5 = ""

        SqlServerClient = New App.SqlServer.SqlServerConnector
        MySqlClient = New App.MySql.MySqlConnector
        OleDbClient = New DataAccess.OleDb.OleDbClient

        ' 数据库选择
        db_type = dype

    End Sub


    '设置sql语句
    Public Sub Initialize()

        ' These are placeholder texts, the appends below add nothing, and all five strings go to
        ' the MySQL connector whatever db_type is.
        sql_txt1 = "检索 xxxx "
        sql_txt2 = "新增 xxxx "
        sql_txt3 = "修改 xxxx "
        sql_txt4 = "删除 xxxx "
        sql_txt5 = ""

        sql_txt1 = sql_txt1 & ""
        sql_txt2 = sql_txt2 & ""
        sql_txt3 = sql_txt3 & ""
        sql_txt5 = sql_txt5 & ""
        sql_txt4 = sql_txt4 & ""

        MySqlClient.BuildConnectionString(sql_txt1, sql_txt2, sql_txt3, sql_txt4, sql_txt5)

    End Sub

    '连接服务器
    Public Function TryConnect(ByVal serverstring As String, userstring As String) As Boolean

        ' Only the OleDb branch uses serverstring and userstring, while the other two connectors
        ' open with whatever they already hold.
        Select Case db_type
            Case 1
                Return SqlServerClient.TryOpen()
            Case 2
                Return MySqlClient.TryOpen()
            Case 3
                Return OleDbClient.TryOpenWith(serverstring, userstring)
            Case Else
                Return False
        End Select
    End Function

    '测试连接
    Public Function TestConnection() As Boolean
        Select Case db_type
            Case 1
                Return SqlServerClient.TryOpen()
            Case 2
                Return MySqlClient.TryOpen()
            Case 3
                Return OleDbClient.TryOpen()
            Case Else
                Return False
        End Select
    End Function

    '关闭连接
    Public Function CheckConnectionState() As Boolean
        Select Case db_type
            Case 1
                ' For OleDb this calls CheckOpen, which closes an open connection and returns True
                ' only when it did.
                Return SqlServerClient.TryClose()
            Case 2
                Return MySqlClient.TryClose()
            Case 3
                Return OleDbClient.CheckOpen()
            Case Else
                Return False
        End Select
    End Function

    '检查连通性
    Public Function IsConnectionOpen() As Boolean
        Select Case db_type
            Case 1
                Return SqlServerClient.IsConnected()
            Case 2
                Return MySqlClient.IsConnected()
            Case 3
                Return OleDbClient.CheckReady()
            Case Else
                Return False
        End Select
    End Function

    Public Function GetSqlConnection() As SqlConnection
        If db_type = 1 Then
            Return SqlServerClient.Connection
        End If
        Return Nothing
    End Function

    Public Function GetMySqlConnection() As MySql.Data.MySqlClient.MySqlConnection
        If db_type = 2 Then
            Return MySqlClient.Connection
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' For mode 3 this is Nothing until TryConnect or TestConnection has created a connection, and
    ''' after that it may be closed.
    ''' </summary>
    Public Function GetOleDbConnection() As OleDbConnection
        If db_type = 3 Then
            Return OleDbClient.Connection
        End If
        Return Nothing
    End Function

End Class
End Namespace
