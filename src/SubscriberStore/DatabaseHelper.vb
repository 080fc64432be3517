Imports Localization

Namespace SubscriberStore
Class DatabaseHelper
    ''' <summary>
    ''' Both arguments are cast to DateTimePicker, so any other type raises InvalidCastException.
    ''' Both dates are rendered with the same format entry 6240 that every date-bearing query in
    ''' this class uses, so all date text sent to the server has one shape.
    ''' </summary>
    Shared Function SelectRecordsByDateRange(ByVal startPicker As Object, ByVal endPicker As Object) As DataTable
        Dim s As String
        Dim tableName As String
        Dim ds As DataTable
        Dim sql As MySql.Data.MySqlClient.MySqlConnection = aj.AppContext.ConnectionManager.GetMySqlConnection()
        ' The query text is the 17134 prefix, the start date, the 15610 joiner, the end date and
        ' the closing 11528 piece, concatenated in that order. The picker values go in as
        ' formatted text, not as command parameters.
        s = StringTable.acbo(17134) & Format(CType(startPicker, DateTimePicker).Value, StringTable.acbo(6240)) & StringTable.acbo(15610) & Format(CType(endPicker, DateTimePicker).Value, StringTable.acbo(6240)) & StringTable.acbo(11528)
        tableName = StringTable.acbo(15628)
        ' The rows are loaded under the name held in entry 15628, which SelectFilteredRecords also
        ' uses.
        ds = FillTableFromQuery(s, tableName, sql)
        Return ds
    End Function

    ''' <summary>
    ''' Runs any query text through a MySqlDataAdapter and returns the one table it filled. The
    ''' table is located again by the same name it was filled under, so the two uses of tableName
    ''' must stay identical.
    ''' </summary>
    Shared Function FillTableFromQuery(ByVal query As Object, ByVal tableName As Object, ByVal connection As Object) As DataTable
        Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter()
        Dim sds As New Global.System.Data.DataSet()
        ' This placeholder table is replaced on success and is never returned on failure, because
        ' the catch rethrows.
        Dim ds As New Global.System.Data.DataTable()
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        s = CStr(query)
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        Try
            da.SelectCommand = cmd
            ' DbDataAdapter.Fill opens a closed connection and closes it again afterwards, so
            ' callers may pass the connection in either state.
            da.Fill(sds, CStr(tableName))
            ds = sds.Tables(CStr(tableName))
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace intact; the catch
            ' only marks where failures leave this method.
            Throw
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns whether the lookup query yields at least one row for the given value. The result
    ''' mirrors the first Read call, so a query returning several rows still gives True.
    ''' </summary>
    Shared Function RecordExists(ByVal ShouJiHao As Object) As Boolean
        Dim sql As MySql.Data.MySqlClient.MySqlConnection
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim ifcg As Boolean
        Dim bool As Boolean
        ' The value is passed through MySqlHelper.EscapeString before it is placed between the
        ' 17258 prefix and the 11528 closing piece.
        s = StringTable.acbo(17258) & MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(ShouJiHao)) & StringTable.acbo(11528)
        sql = aj.AppContext.ConnectionManager.GetMySqlConnection()
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, sql)
        ' ExecuteReader needs an already open connection, so this relies on GetMySqlConnection
        ' handing back an open one. The reader must be closed before another command runs on the
        ' same connection, which is why Close comes before the result is evaluated.
        dr = cmd.ExecuteReader()
        bool = dr.Read()
        dr.Close()

        If bool Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg
    End Function

    ''' <summary>
    ''' Always returns a Subscriber object, never Nothing. When no row matches, the object keeps its
    ''' constructor defaults, and callers must tell "not found" apart by inspecting those defaults.
    ''' </summary>
    Shared Function FindSubscriber(ByVal ShouJiHao As Object) As ba.Subscriber
        Dim sql As MySql.Data.MySqlClient.MySqlConnection
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim mu As New ba.Subscriber()
        Dim bool As Boolean
        s = StringTable.acbo(17332) & MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(ShouJiHao)) & StringTable.acbo(11528)
        sql = aj.AppContext.ConnectionManager.GetMySqlConnection()
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, sql)
        dr = cmd.ExecuteReader()
        bool = dr.Read()

        ' Fields are read by ordinal 0 to 4, so the query held in entry 17332 must return its
        ' columns in this exact order. For example, the third column returned lands in ShouJiHao.
        If bool Then
            mu.XuHao = dr.GetValue(0)
            mu.TianJiaRiQi = dr.GetValue(1)
            mu.ShouJiHao = dr.GetValue(2)
            mu.YanZhengMa = dr.GetValue(3)
            mu.ShiBieMa = dr.GetValue(4)

        End If
        dr.Close()
        Return mu
    End Function

    ''' <summary>
    ''' Returns True when the delete command reports one or more affected rows. Zero affected rows,
    ''' such as when nothing matches the escaped value, gives False rather than an error.
    ''' </summary>
    Shared Function DeleteSubscriber(ByVal valuecs As Object) As Boolean
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim ifcg As Boolean
        Dim sql As MySql.Data.MySqlClient.MySqlConnection
        s = StringTable.acbo(17778) & MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(valuecs)) & StringTable.acbo(11528)
        sql = aj.AppContext.ConnectionManager.GetMySqlConnection()
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, sql)

        If cmd.ExecuteNonQuery > 0 Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg

    End Function

    ''' <summary>
    ''' Sends four typed parameters with the statement from entry 17630. The parameter names come
    ''' from the same entries 17580 to 17618 that InsertSubscriber uses, so the placeholders in both
    ''' statements must use those names. XuHao is not sent as a parameter.
    ''' </summary>
    Shared Function UpdateSubscriber(ByVal value As Object) As Boolean

        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim ifcg As Boolean
        Dim params() As MySql.Data.MySqlClient.MySqlParameter
        Dim sql As MySql.Data.MySqlClient.MySqlConnection = aj.AppContext.ConnectionManager.GetMySqlConnection()


        s = StringTable.acbo(17630)

        params = New MySql.Data.MySqlClient.MySqlParameter() {New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17580), MySql.Data.MySqlClient.MySqlDbType.DateTime), _
                                            New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17594), MySql.Data.MySqlClient.MySqlDbType.VarChar), _
                                            New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17606), MySql.Data.MySqlClient.MySqlDbType.VarChar), _
                                            New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17618), MySql.Data.MySqlClient.MySqlDbType.VarChar)}

        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, sql)
        ' The array is always created just above, so this check always passes.
        If params IsNot Nothing Then
            cmd.Parameters.AddRange(params)
        End If
        ' Values can be assigned after AddRange because the collection holds the same parameter
        ' objects as the array. The index order is fixed: 0 is the DateTime field and 1 to 3 are
        ' the VarChar fields. A value that is not a Subscriber raises InvalidCastException here.
        params(0).Value = CType(value, ba.Subscriber).TianJiaRiQi
        params(1).Value = CType(value, ba.Subscriber).ShouJiHao
        params(2).Value = CType(value, ba.Subscriber).YanZhengMa
        params(3).Value = CType(value, ba.Subscriber).ShiBieMa
        If cmd.ExecuteNonQuery > 0 Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg

    End Function


    ''' <summary>
    ''' Builds the same four-parameter command as UpdateSubscriber, but with the statement from
    ''' entry 17440. The result is True when at least one row is affected.
    ''' </summary>
    Shared Function InsertSubscriber(ByVal value As Object) As Boolean

        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim ifcg As Boolean
        Dim params() As MySql.Data.MySqlClient.MySqlParameter
        Dim sql As MySql.Data.MySqlClient.MySqlConnection = aj.AppContext.ConnectionManager.GetMySqlConnection()
        s = StringTable.acbo(17440)
        params = New MySql.Data.MySqlClient.MySqlParameter() {New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17580), MySql.Data.MySqlClient.MySqlDbType.DateTime), _
                                            New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17594), MySql.Data.MySqlClient.MySqlDbType.VarChar), _
                                            New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17606), MySql.Data.MySqlClient.MySqlDbType.VarChar), _
                                            New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(17618), MySql.Data.MySqlClient.MySqlDbType.VarChar)}

        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, sql)
        If params IsNot Nothing Then
            cmd.Parameters.AddRange(params)
        End If
        params(0).Value = CType(value, ba.Subscriber).TianJiaRiQi
        params(1).Value = CType(value, ba.Subscriber).ShouJiHao
        params(2).Value = CType(value, ba.Subscriber).YanZhengMa
        params(3).Value = CType(value, ba.Subscriber).ShiBieMa

        If cmd.ExecuteNonQuery > 0 Then
            ifcg = True
        Else
            ifcg = False
        End If


        Return ifcg
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, or 0 when the query yields no row. XuHao is
    ''' concatenated as plain text between entries 17846 and 17950, without escaping.
    ''' </summary>
    Shared Function QueryFirstInt64(ByVal XuHao As Object, ByVal connection As Object) As Long
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim count As Long = 0
        Try
            Dim s As String = String.Concat(StringTable.acbo(17846), CStr(XuHao), StringTable.acbo(17950))
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                ' GetInt32 is used even though the method returns Long. The column value must
                ' therefore fit in and be readable as a 32-bit integer, and it is widened
                ' afterwards.
                count = dr.GetInt32(0)
                dr.Close()
                Return count
            End If
            dr.Close()
            Return count
        Catch my As Exception
            ' If ExecuteReader itself threw, dr is still Nothing. The Close call then fails, and
            ' the inner catch swallows that failure so the original exception is the one rethrown.
            Try
                dr.Close()
            Catch ex As Exception

            End Try
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Works exactly like QueryFirstInt64, including the 0-on-no-row result and the reader cleanup
    ''' on error. Only the prefix differs (17958 instead of 17846); the 17950 suffix is shared.
    ''' </summary>
    Shared Function QueryFirstInt64Variant(ByVal HuiYuanZHengFeI As Object, ByVal connection As Object) As Long
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim count As Long = 0
        Try
            Dim s As String = String.Concat(StringTable.acbo(17958), CStr(HuiYuanZHengFeI), StringTable.acbo(17950))
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                count = dr.GetInt32(0)
                dr.Close()
                Return count
            End If
            dr.Close()
            Return count
        Catch my As Exception
            Try
                dr.Close()
            Catch ex As Exception

            End Try
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Reads one integer from a query that combines a key with a single day. The same
    ''' read-first-column, 0-when-empty and close-on-error pattern as QueryFirstInt64 applies.
    ''' </summary>
    Shared Function CountSubscriptionsOnDate(ByVal unused As Object, ByVal key As Object, ByVal riqi As DateTime, ByVal connection As Object) As Long
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim count As Long = 0
        Try
            ' The key goes in as plain text after 18062. It is followed by the 18168 and 18192
            ' pieces, then riqi rendered with format 6240, then 11528.
            Dim s As String = StringTable.acbo(18062) & CStr(key) & StringTable.acbo(18168) & StringTable.acbo(18192) & Format(riqi, StringTable.acbo(6240)) & StringTable.acbo(11528)
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                count = dr.GetInt32(0)
                dr.Close()
                Return count
            End If
            dr.Close()
            Return count
        Catch my As Exception
            Try
                dr.Close()
            Catch ex As Exception

            End Try
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Loads the rows between the two picker dates into a table, naming every column except index 0
    ''' of ColumnNames. The caller supplies the connection instead of this method fetching one.
    ''' </summary>
    Shared Function SelectFilteredRecords(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As Object) As DataTable
        Dim tableName As String = ""
        Dim s As String = ""
        Dim columns As String = ""
        Dim ds As DataTable
        Dim last As Integer = ba.Subscriber.ColumnNames.Length - 1
        ' The list starts at index 1, so the first entry of ColumnNames is left out. The 9188
        ' separator is placed only between names. For example, with five names, last is 4 and the
        ' result is name1, sep, name2, sep, name3, sep, name4. With a single name, the loop does
        ' not run and the list is empty.
        For intX As Integer = 1 To last
            If intX <> last Then
                columns = columns & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(9188)
            Else
                columns = columns & ba.Subscriber.ColumnNames(intX)
            End If
        Next
        s = StringTable.acbo(16314) & columns & StringTable.acbo(18222) & Format(CType(startPicker, DateTimePicker).Value, StringTable.acbo(6240)) & StringTable.acbo(15610) & Format(CType(endPicker, DateTimePicker).Value, StringTable.acbo(6240)) & StringTable.acbo(11528)
        tableName = StringTable.acbo(15628)
        ds = FillTableFromQuery(s, tableName, connection)
        Return ds
    End Function

    ''' <summary>
    ''' Runs the composed statement through a reader and returns whether it produced a row. Table
    ''' and column names are inserted verbatim. Only columnValue is escaped, and the date is
    ''' formatted with entry 6240.
    ''' </summary>
    Shared Function InsertRecordWithDate(ByVal tableName As Object, ByVal columnName As Object, ByVal columnValue As Object, ByVal riqi As DateTime, ByVal connection As Object) As Boolean
        Dim ifcg As Boolean
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim bool As Boolean
        s = StringTable.acbo(18296) & CStr(tableName) & StringTable.acbo(18372) & CStr(columnName) & StringTable.acbo(18398) & MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(columnValue)) & StringTable.acbo(18424) & Format(riqi, StringTable.acbo(6240)) & StringTable.acbo(11528)
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        dr = cmd.ExecuteReader()
        bool = dr.Read()
        dr.Close()

        If bool Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg
    End Function

    ''' <summary>
    ''' Same composition as InsertRecordWithDate without the date part. Here columnValue is
    ''' concatenated as plain text with no escaping.
    ''' </summary>
    Shared Function SaveRecordParameters(ByVal tableName As Object, ByVal columnName As Object, ByVal columnValue As Object, ByVal connection As Object) As Boolean
        Dim ifcg As Boolean
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim bool As Boolean
        s = StringTable.acbo(18296) & CStr(tableName) & StringTable.acbo(18372) & CStr(columnName) & StringTable.acbo(18398) & CStr(columnValue) & StringTable.acbo(11528)
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        dr = cmd.ExecuteReader()
        bool = dr.Read()
        dr.Close()

        If bool Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg
    End Function

    ''' <summary>
    ''' Fills a Subscriber by reflection from the row matching key. Position intX of ColumnNames is
    ''' paired with position intX of PropertyNames, so the two arrays must be parallel and
    ''' PropertyNames at least as long.
    ''' </summary>
    Shared Function MapSubscriberFromReader(ByVal key As Object, ByVal connection As Object) As ba.Subscriber
        Dim Saves As New ba.Subscriber()
        Dim t As Type = GetType(ba.Subscriber)
        Dim columns As String = ""
        Dim last As Integer = ba.Subscriber.ColumnNames.Length - 1
        ' Unlike the insert and update builders, this loop starts at 0, so the first column is
        ' selected too and mapped onto the first property.
        For intX As Integer = 0 To last
            If intX <> last Then
                columns = columns & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(9188)
            Else
                columns = columns & ba.Subscriber.ColumnNames(intX)
            End If
        Next
        Dim s As String = StringTable.acbo(16314) & columns & StringTable.acbo(18452) & CStr(key) & StringTable.acbo(11528)
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
        If dr.Read() Then
            For intX As Integer = 0 To last
                ' GetProperty returns Nothing for a name that is not a public property, and
                ' SetValue would then raise NullReferenceException. A NULL column arrives as
                ' DBNull, which a property of another type rejects. When no row is read, the
                ' defaults from the constructor are returned.
                t.GetProperty(ba.Subscriber.PropertyNames(intX)).SetValue(Saves, dr.GetValue(intX), Nothing)
            Next
        End If
        dr.Close()

        Return Saves
    End Function

    ''' <summary>
    ''' Builds and runs a parameterised statement covering every column except index 0. Each
    ''' placeholder is the 16508 prefix plus the column name, and the parameters are created with
    ''' exactly those names, so placeholders and parameters match one to one.
    ''' </summary>
    Shared Function BuildInsertCommand(ByVal value As Object, ByVal connection As Object) As Boolean
        Dim columns As String = ""
        Dim paramNames As String = ""
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim ifcg As Boolean
        Dim params() As MySql.Data.MySqlClient.MySqlParameter
        Dim last As Integer = ba.Subscriber.ColumnNames.Length - 1
        For intX As Integer = 1 To last
            If intX <> last Then
                columns = columns & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(9188)
                paramNames = paramNames & StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(9188)
            Else
                columns = columns & ba.Subscriber.ColumnNames(intX)
                paramNames = paramNames & StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX)
            End If
        Next
        s = StringTable.acbo(18514) & columns & StringTable.acbo(16552) & paramNames & StringTable.acbo(16574)
        ' The array has last elements, indices 0 to last-1, and column intX is stored at intX-1.
        ' For example, five names give last 4, a 4-slot array, and column 1 stored in slot 0.
        params = New MySql.Data.MySqlClient.MySqlParameter(last - 1) {}
        For intX As Integer = 1 To last
            ' The MySQL type is chosen by comparing the ColumnTypes text with five table entries.
            ' An entry matching none of them leaves its slot Nothing, so every ColumnTypes value
            ' from index 1 on must be one of those five.
            If ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16580) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.DateTime)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(15356) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.VarChar)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16588) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.Int32)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16598) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.Decimal)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16608) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.MediumBlob)
            End If
        Next
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        If params IsNot Nothing Then
            cmd.Parameters.AddRange(params)
        End If
        Dim t As Type = GetType(ba.Subscriber)
        ' Values are read by reflection from the properties at the same index, so value must
        ' expose every PropertyNames entry from index 1 onward.
        For intX As Integer = 1 To last
            params(intX - 1).Value = t.GetProperty(ba.Subscriber.PropertyNames(intX)).GetValue(value, Nothing)
        Next
        If cmd.ExecuteNonQuery > 0 Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg
    End Function

    ''' <summary>
    ''' Updates every column except index 0 using the same parameter naming and type mapping as
    ''' BuildInsertCommand. The row is selected by key, which is concatenated as plain text after
    ''' entry 18614.
    ''' </summary>
    Shared Function BuildUpdateCommand(ByVal value As Object, ByVal key As Object, ByVal connection As Object) As Boolean
        Dim assignments As String = ""
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim ifcg As Boolean
        Dim params() As MySql.Data.MySqlClient.MySqlParameter
        Dim last As Integer = ba.Subscriber.ColumnNames.Length - 1
        For intX As Integer = 1 To last
            If intX <> last Then
                ' Each assignment writes the column name, the 16616 piece, and the column name
                ' again. The text must still resolve to the 16508-prefixed parameter names created
                ' below.
                assignments = assignments & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(16616) & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(9188)
            Else
                assignments = assignments & ba.Subscriber.ColumnNames(intX) & StringTable.acbo(16616) & ba.Subscriber.ColumnNames(intX)
            End If
        Next
        s = StringTable.acbo(18562) & assignments & StringTable.acbo(18614) & CStr(key) & StringTable.acbo(11528)
        ' Same sizing as in BuildInsertCommand: column intX uses slot intX-1, and an unmatched
        ' ColumnTypes value leaves its slot Nothing.
        params = New MySql.Data.MySqlClient.MySqlParameter(last - 1) {}
        For intX As Integer = 1 To last
            If ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16580) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.DateTime)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(15356) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.VarChar)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16588) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.Int32)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16598) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.Decimal)
            ElseIf ba.Subscriber.ColumnTypes(intX) = StringTable.acbo(16608) Then
                params(intX - 1) = New MySql.Data.MySqlClient.MySqlParameter(StringTable.acbo(16508) & ba.Subscriber.ColumnNames(intX), MySql.Data.MySqlClient.MySqlDbType.MediumBlob)
            End If
        Next
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        If params IsNot Nothing Then
            cmd.Parameters.AddRange(params)
        End If
        Dim t As Type = GetType(ba.Subscriber)
        For intX As Integer = 1 To last
            params(intX - 1).Value = t.GetProperty(ba.Subscriber.PropertyNames(intX)).GetValue(value, Nothing)
        Next
        If cmd.ExecuteNonQuery > 0 Then
            ifcg = True
        Else
            ifcg = False
        End If

        Return ifcg
    End Function

    ''' <summary>
    ''' Runs the statement formed from entry 18644, the key as plain text, and 11528. It returns
    ''' True exactly when ExecuteNonQuery reports more than zero affected rows, and False otherwise.
    ''' </summary>
    Shared Function CheckRecordAbsent(ByVal key As Object, ByVal connection As Object) As Boolean
        Dim s As String
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim ifcg As Boolean
        s = StringTable.acbo(18644) & CStr(key) & StringTable.acbo(11528)
        cmd = New MySql.Data.MySqlClient.MySqlCommand(s, CType(connection, MySql.Data.MySqlClient.MySqlConnection))
        If cmd.ExecuteNonQuery > 0 Then
            ifcg = True
        Else
            ifcg = False
        End If
        Return ifcg

    End Function
End Class
End Namespace
