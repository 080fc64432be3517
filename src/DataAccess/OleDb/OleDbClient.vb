' Opens, checks and closes one OleDb connection to the master catalog through the SQLOLEDB
' provider. Configure builds the string TryOpen uses, TryOpenWith builds its own from its
' arguments, and both replace the shared Connection that CheckReady and CheckOpen inspect.
Imports System.Data.OleDb

Namespace DataAccess.OleDb
Partial Friend Class OleDbClient
    Public Connection As OleDbConnection
    Private db_conn_IP As String
    Private db_conn_account As String
    Private db_conn_text As String


    Public Sub New()
        SET_IS_DEBUG(Me)
    End Sub

    '设置数据库地址，传入传出非全局
    Public Sub Configure(ByVal text As String, ByVal account As String)
        db_conn_IP = text
        db_conn_account = account
        ' With text "srv" and account "sa" this gives Provider=SQLOLEDB;Data Source=srv;Initial
        ' Catalog=master;User ID=sa; with no password part.
        db_conn_text = "Provider=SQLOLEDB;Data Source=" & db_conn_IP & ";Initial Catalog=master;User ID=" & db_conn_account & ";"
    End Sub

    Public Function TryOpen() As Boolean
        ' A new connection object is made on every call, so Configure must run first to set the
        ' string used here.
        Connection = New OleDbConnection(db_conn_text)
        Try
            Connection.Open()
            ' 1 and 0 convert to True and False, and any exception from Open is swallowed into
            ' False.
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function TryOpenWith(ByVal severstring As String, ByVal userstring As String) As Boolean
        Dim cnstr As String = ""

        cnstr = "Provider=SQLOLEDB;Data Source=" & severstring & ";Initial Catalog=master;User ID=" & userstring & ";"

        Connection = New OleDbConnection(cnstr)
        Try
            Connection.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '检查状态
    Public Function CheckReady() As Boolean
        If Connection Is Nothing Then
            Return False
        Else
            If Connection.State = ConnectionState.Open Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    '关闭连接
    Public Function CheckOpen() As Boolean
        ' Closes an open connection and returns True only in that case, while a missing or already
        ' closed connection gives False.
        If Connection Is Nothing Then
            Return False
        Else
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Class
End Namespace
