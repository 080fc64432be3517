' Reads and writes MySQL rows through shared functions that each take the caller's connection and
' never close it. Query text comes from string table entries, and any key is escaped with
' MySqlHelper.EscapeString and concatenated into that text. The four ConfigRecord values travel as
' VarChar parameters instead. ReadConfigRow fills a ConfigRecord from columns in the same order
' that UpdateConfigRow and InsertConfigRow bind them, and both table loaders delegate to
' FillTable.
Namespace App.Data3
Class SqlDataGateway
    'return datatable
    Public Shared Function LoadTable(ByVal connection) As DataTable
        Dim tablename As String
        ' Both loaders use string table entry 15628 as the table name, so their results come back
        ' under the same name.
        Dim sql As String = Localization.StringTable.acbo(48240)
        tablename = Localization.StringTable.acbo(15628)
        Return FillTable(sql, tablename, connection)
    End Function
    'return datatable filtered by key
    Public Shared Function LoadTableByName(ByVal key, ByVal connection) As DataTable
        Dim tablename As String
        Dim sql As String
        ' Joining an empty string turns a Nothing key into an empty string before escaping, and
        ' the escaped key ends the query text.
        sql = Localization.StringTable.acbo(48310) & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(key) & "")
        tablename = Localization.StringTable.acbo(15628)
        Return FillTable(sql, tablename, connection)
    End Function

    ''' <summary>
    ''' Runs any query through a data adapter and returns the table it fills under tableName.
    ''' </summary>
    Public Shared Function FillTable(ByVal query, ByVal tableName, ByVal connection) As System.Data.DataTable
        Dim mysqlad As New Global.MySql.Data.MySqlClient.MySqlDataAdapter
        Dim dset As New DataSet
        Dim dt As New DataTable
        Dim sqlstr As String = query
        Dim mysqlcom As New Global.MySql.Data.MySqlClient.MySqlCommand(sqlstr, connection)
        Try
            mysqlad.SelectCommand = mysqlcom
            mysqlad.Fill(dset, CStr(tableName))
            ' Fill stored the result under tableName, so looking it up by the same name retrieves
            ' the rows just read.
            dt = dset.Tables(CStr(tableName))
            Return dt
        Catch ex As Exception

            ' Any exception ends here and returns the DataTable created at the start, with no
            ' columns or rows, instead of propagating.
            Return dt


        End Try
    End Function

    ''' <summary>
    ''' Only one Read is attempted, so the result is True as soon as the query yields a first row.
    ''' The reader is closed on both branches because a MySQL connection allows one open reader at a
    ''' time.
    ''' </summary>
    Public Shared Function QueryHasRows(ByVal key, ByVal connection) As Boolean
        ' The closing piece 11528 is shared with ReadConfigRow, InsertConfigRow and DeleteRow.
        Dim strCK As String = Localization.StringTable.acbo(48382) & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(key) & "") & Localization.StringTable.acbo(11528)
        Dim mysCK As New Global.MySql.Data.MySqlClient.MySqlCommand(strCK, connection)
        Dim datareader As Global.MySql.Data.MySqlClient.MySqlDataReader
        datareader = mysCK.ExecuteReader()
        If datareader.Read Then
            datareader.Close()
            Return True
        Else
            datareader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Maps columns 0 to 4 of the first row onto Id and the four values. With no row, the
    ''' constructor defaults come back: Id 0 and empty strings. A database NULL makes CLng or CStr
    ''' throw.
    ''' </summary>
    Public Shared Function ReadConfigRow(ByVal key, ByVal connection) As App.Records.ConfigRecord

        Dim dset As New App.Records.ConfigRecord
        Dim sql As String
        sql = Localization.StringTable.acbo(48450) & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(key) & "") & Localization.StringTable.acbo(11528)

        Dim mysqlcom As New Global.MySql.Data.MySqlClient.MySqlCommand(sql, connection)

        Dim datareader As Global.MySql.Data.MySqlClient.MySqlDataReader

        datareader = mysqlcom.ExecuteReader()


        Try
            If datareader.Read Then
                dset.Id = CLng(datareader.GetValue(0))
                dset.FirstValue = CStr(datareader.GetValue(1))
                dset.SecondValue = CStr(datareader.GetValue(2))
                dset.ThirdValue = CStr(datareader.GetValue(3))
                dset.FourthValue = CStr(datareader.GetValue(4))
                datareader.Close()
                Return dset
            Else
                datareader.Close()
                Return dset
            End If
        Finally
            datareader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Binds FirstValue to FourthValue, in that order, to the parameters named by entries 48676 to
    ''' 48714. The record must be a ConfigRecord, or the CType casts throw. It returns True when at
    ''' least one row is affected, e.g. 1 gives True and 0 gives False.
    ''' </summary>
    Public Shared Function UpdateConfigRow(ByVal record, ByVal connection) As Boolean
        Dim sqlstr As String
        Dim param As Global.MySql.Data.MySqlClient.MySqlParameter() = Nothing
        Dim mysqlcom As Global.MySql.Data.MySqlClient.MySqlCommand
        Dim bp As Boolean
        sqlstr = Localization.StringTable.acbo(48550)

        param = New Global.MySql.Data.MySqlClient.MySqlParameter() {New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48676), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48690), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48704), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48714), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar)}

        mysqlcom = New Global.MySql.Data.MySqlClient.MySqlCommand(sqlstr, connection)

        bp = param IsNot Nothing

        If bp Then
            mysqlcom.Parameters.AddRange(param)
        End If

        ' Setting values after AddRange works because the command holds the same parameter objects
        ' as the array.
        param(0).Value = CType(record, App.Records.ConfigRecord).FirstValue
        param(1).Value = CType(record, App.Records.ConfigRecord).SecondValue
        param(2).Value = CType(record, App.Records.ConfigRecord).ThirdValue
        param(3).Value = CType(record, App.Records.ConfigRecord).FourthValue

        If mysqlcom.ExecuteNonQuery > 0 Then

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Binds parameters like UpdateConfigRow, but the statement also embeds the escaped key before
    ''' the shared closing piece.
    ''' </summary>
    Public Shared Function InsertConfigRow(ByVal record, ByVal key, ByVal connection) As Boolean
        Dim sql As String
        Dim mysqlcom As Global.MySql.Data.MySqlClient.MySqlCommand
        Dim param As Global.MySql.Data.MySqlClient.MySqlParameter()
        Dim bp As Boolean

        sql = Localization.StringTable.acbo(48724) & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(key) & "") & Localization.StringTable.acbo(11528)

        param = New Global.MySql.Data.MySqlClient.MySqlParameter() {New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48676), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48690), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48704), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar), New Global.MySql.Data.MySqlClient.MySqlParameter(Localization.StringTable.acbo(48714), Global.MySql.Data.MySqlClient.MySqlDbType.VarChar)}


        mysqlcom = New Global.MySql.Data.MySqlClient.MySqlCommand(sql, connection)

        bp = param IsNot Nothing
        If bp Then
            mysqlcom.Parameters.AddRange(param)
        End If

        param(0).Value = CType(record, App.Records.ConfigRecord).FirstValue
        param(1).Value = CType(record, App.Records.ConfigRecord).SecondValue
        param(2).Value = CType(record, App.Records.ConfigRecord).ThirdValue
        param(3).Value = CType(record, App.Records.ConfigRecord).FourthValue

        If mysqlcom.ExecuteNonQuery > 0 Then

            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' No parameters are bound, and the result is True only when at least one row was affected.
    ''' </summary>
    Public Shared Function DeleteRow(ByVal key, ByVal connection) As Boolean
        Dim sqlstr As String
        Dim mysqlcom As Global.MySql.Data.MySqlClient.MySqlCommand

        sqlstr = Localization.StringTable.acbo(48862) & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(key) & "") & Localization.StringTable.acbo(11528)

        mysqlcom = New Global.MySql.Data.MySqlClient.MySqlCommand(sqlstr, connection)

        If mysqlcom.ExecuteNonQuery > 0 Then

            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
