' Static helpers run MySQL commands over a connection passed as Object and cast to
' MySqlConnection. Command text and table names come from Localization.StringTable.acbo by index.
' Key values go through EscapeValue and are concatenated into that text, while record fields are
' sent as parameters. Queries return a DataTable through FillTable, single records return an
' App.Models2.SessionState, and writes return a Boolean. The caller owns the connection and must
' open it before calling the reader and non-query methods.
Namespace App.Data2
Class DataAccess5

    ''' <summary>
    ''' Uses the same table name as QueryTableWithKey, so the two differ only in their command text.
    ''' </summary>
    Public Shared Function QueryTable(ByVal db As Object) As DataTable
        Dim cmdstring As String = Localization.StringTable.acbo(45900)
        Dim tablename As String = Localization.StringTable.acbo(15628)
        Return FillTable(cmdstring, tablename, db)
    End Function

    Public Shared Function QueryTableWithKey(ByVal defaultpostal As Object, ByVal db As Object) As DataTable
        Dim tablename As String = Localization.StringTable.acbo(15628)
        ' The escaped key is appended straight after the command prefix, so a Nothing key adds
        ' nothing to the text.
        Dim cmdstring As String = Localization.StringTable.acbo(45960) & EscapeValue(defaultpostal)
        Return FillTable(cmdstring, tablename, db)
    End Function

    ''' <summary>
    ''' Errors from Fill are swallowed, so callers get the empty DataTable made before the Try and
    ''' cannot tell a failure from an empty result.
    ''' </summary>
    Public Shared Function FillTable(ByVal sqlstring As Object, ByVal tablename As Object, ByVal db As Object) As DataTable
        Dim data As DataTable
        Dim dataAdapter As New Global.MySql.Data.MySqlClient.MySqlDataAdapter
        Dim dataSet As DataSet
        Dim Msqlstring As [String]
        Dim mysqlv As Global.MySql.Data.MySqlClient.MySqlCommand
        dataSet = New DataSet
        data = New DataTable
        Msqlstring = DirectCast(sqlstring, String)
        mysqlv = New Global.MySql.Data.MySqlClient.MySqlCommand(Msqlstring, CType(db, Global.MySql.Data.MySqlClient.MySqlConnection))
        Try
            dataAdapter.SelectCommand = mysqlv
            ' Fill opens a closed connection itself and closes it again, and it stores the rows
            ' under tablename so the next line can find them.
            dataAdapter.Fill(dataSet, DirectCast(tablename, String))
            data = dataSet.Tables(DirectCast(tablename, String))
        Catch ex As Exception
        End Try
        Return data
    End Function

    Public Shared Function RecordExists(ByVal postal As Object, ByVal db As Object) As Boolean
        Dim cmdstring As String = Localization.StringTable.acbo(46022) & EscapeValue(postal) & Localization.StringTable.acbo(11528)
        Dim mysqlv As New Global.MySql.Data.MySqlClient.MySqlCommand(cmdstring, CType(db, Global.MySql.Data.MySqlClient.MySqlConnection))
        ' A connection allows only one open reader, so the reader is closed on both branches
        ' before returning.
        Dim myReader As Global.MySql.Data.MySqlClient.MySqlDataReader = mysqlv.ExecuteReader()
        If myReader.Read = True Then
            myReader.Close()
            Return True
        Else
            myReader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' When no row matches, the fresh SessionState is returned with its default values. Otherwise
    ''' the first row's columns 0 to 3 fill Counter, Header, Footer and Suffix, so the query's
    ''' column order must match.
    ''' </summary>
    Public Shared Function ReadRecord(ByVal postal As Object, ByVal db As Object) As App.Models2.SessionState
        Dim retuenp As New App.Models2.SessionState
        Dim cmdstring As String = Localization.StringTable.acbo(46090) & EscapeValue(postal) & Localization.StringTable.acbo(11528)
        Dim mysqlv As New Global.MySql.Data.MySqlClient.MySqlCommand(cmdstring, CType(db, Global.MySql.Data.MySqlClient.MySqlConnection))
        Dim myReader As Global.MySql.Data.MySqlClient.MySqlDataReader = mysqlv.ExecuteReader()
        If myReader.Read = True Then
            retuenp.Counter = CLng(myReader.GetValue(0))
            retuenp.Header = CStr(myReader.GetValue(1))
            retuenp.Footer = CStr(myReader.GetValue(2))
            retuenp.Suffix = CStr(myReader.GetValue(3))
        End If
        myReader.Close()
        Return retuenp
    End Function

    ''' <summary>
    ''' Parameters pair with values by position: Header, Footer and Suffix are sent, and Counter is
    ''' not. The values are set after AddRange, which works because the command holds these same
    ''' parameter objects. Returns True when at least one row was affected.
    ''' </summary>
    Public Shared Function InsertRecord(ByVal row As Object, ByVal db As Object) As Boolean
        Dim cmdstring As String = Localization.StringTable.acbo(46180)
        Dim mysqlv As Global.MySql.Data.MySqlClient.MySqlCommand
        Dim pars As Global.MySql.Data.MySqlClient.MySqlParameter() = {New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(46284), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(46294), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(46304), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar)}
        mysqlv = New Global.MySql.Data.MySqlClient.MySqlCommand(cmdstring, CType(db, Global.MySql.Data.MySqlClient.MySqlConnection))
        Dim k As Boolean = pars IsNot Nothing
        If k Then
            mysqlv.Parameters.AddRange(pars)
        End If
        pars(0).Value = CType(row, App.Models2.SessionState).Header
        pars(1).Value = CType(row, App.Models2.SessionState).Footer
        pars(2).Value = CType(row, App.Models2.SessionState).Suffix
        If mysqlv.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uses the same three parameters as InsertRecord, with the escaped PostalId placed between the
    ''' two text pieces.
    ''' </summary>
    Public Shared Function UpdateRecord(ByVal row As Object, ByVal PostalId As Object, ByVal db As Object) As Boolean
        Dim cmdstring As String = Localization.StringTable.acbo(46318) & EscapeValue(PostalId) & Localization.StringTable.acbo(11528)
        Dim mysqlv As Global.MySql.Data.MySqlClient.MySqlCommand
        Dim pars As Global.MySql.Data.MySqlClient.MySqlParameter() = {New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(46284), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(46294), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(46304), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar)}
        mysqlv = New Global.MySql.Data.MySqlClient.MySqlCommand(cmdstring, CType(db, Global.MySql.Data.MySqlClient.MySqlConnection))
        Dim k As Boolean = pars IsNot Nothing
        If k Then
            mysqlv.Parameters.AddRange(pars)
        End If
        pars(0).Value = CType(row, App.Models2.SessionState).Header
        pars(1).Value = CType(row, App.Models2.SessionState).Footer
        pars(2).Value = CType(row, App.Models2.SessionState).Suffix
        If mysqlv.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function DeleteRecord(ByVal PostalId As Object, ByVal db As Object) As Boolean
        Dim cmdstring As String = Localization.StringTable.acbo(46434) & EscapeValue(PostalId) & Localization.StringTable.acbo(11528)
        Dim mysqlv As New Global.MySql.Data.MySqlClient.MySqlCommand(cmdstring, CType(db, Global.MySql.Data.MySqlClient.MySqlConnection))
        If mysqlv.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A non-string value makes DirectCast throw InvalidCastException, and Nothing becomes an empty
    ''' string. Other text goes through MySqlHelper.EscapeString, which escapes quotes and
    ''' backslashes.
    ''' </summary>
    Private Shared Function EscapeValue(ByVal value As Object) As String
        Dim text As String = DirectCast(value, String)
        If text Is Nothing Then
            Return ""
        End If
        Return Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(text)
    End Function
End Class
End Namespace
