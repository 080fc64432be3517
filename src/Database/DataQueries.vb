' Reads and writes rows of the phy table over a MySQL connection that the caller opens and passes
' in as Object. The listing queries build SQL text and hand it to FillTable, which returns a
' DataTable named "phy". The single-row methods bind phyCode as a parameter instead. ReadRecord,
' InsertRecord and UpdateRecord convert between phy rows and hr.BoardRecord, and the insert and
' update share one parameter-to-property mapping. GenerateUniqueName finds a free code by calling
' RecordExists repeatedly, so it depends on each reader being closed before the next command runs
' on the same connection.
Imports MySql.Data.MySqlClient

Namespace Database
    Friend Class DataQueries
        ''' <summary>
        ''' Both arguments must be DateTimePicker controls, or the CType casts throw. Only the date
        ''' part of each picker is used, and the rows come from phy_allOnly even though the returned
        ''' table is named "phy".
        ''' </summary>
        Public Shared Function GetTableByDateRange(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As Object) As DataTable

            Dim sqltxt As String
            Dim tableName As String
            ' Both bounds are "yyyy-MM-dd" strings compared against phyDateTime, a DateTime value
            ' when written here. The upper bound therefore means midnight at the start of the end
            ' day, so a row stamped 10:00 on that day falls outside the range.
            sqltxt = "select * from phy_allOnly where phyDateTime>='" & Format(CType(startPicker, DateTimePicker).Value, "yyyy-MM-dd") & "' and phyDateTime<='" & Format(CType(endPicker, DateTimePicker).Value, "yyyy-MM-dd") & "'"
            tableName = "phy"
            Return FillTable(sqltxt, tableName, connection)
        End Function

        Public Shared Function GetTableByFilter(ByVal filterValue As Object, ByVal connection As Object) As DataTable
            Dim sqltxt As String
            Dim tableName As String
            ' If() turns a Nothing filter into an empty string, so a missing value matches rows
            ' whose clientCode is empty. InsertRecord fills clientCode from the record's Owner, so
            ' this lists rows by that owner value.
            sqltxt = "select * from phy where clientCode='" & MySqlHelper.EscapeString(If(CStr(filterValue), "")) & "'"
            tableName = "phy"
            Return FillTable(sqltxt, tableName, connection)
        End Function

        Public Shared Function GetTableByKey(ByVal sourceName As Object, ByVal connection As Object) As DataTable
            Dim sqltxt As String
            Dim tableName As String
            ' sourceName is appended to the SQL as it stands, so it must be a table or view name.
            ' The result is still named "phy", whatever source was read.
            sqltxt = "select * from " & sourceName
            tableName = "phy"
            Return FillTable(sqltxt, tableName, connection)
        End Function

        ''' <summary>
        ''' The adapter fills a fresh DataSet under tableName and then looks the table up by that
        ''' same name. Callers must pass the same string that they expect back.
        ''' </summary>
        Public Shared Function FillTable(ByVal sql As Object, ByVal tableName As Object, ByVal connection As Object) As DataTable
            Dim adapter As MySqlDataAdapter
            Dim ds As DataSet
            Dim dt As DataTable
            Dim sqltxt As String
            Dim cmdd As MySqlCommand

            adapter = New MySqlDataAdapter
            ds = New DataSet
            dt = New DataTable
            sqltxt = sql
            cmdd = New MySqlCommand(sqltxt, connection)
            Try
                adapter.SelectCommand = cmdd
                adapter.Fill(ds, tableName)
                dt = ds.Tables(CStr(tableName))
                Return dt
            Catch ex As Exception
                ' Any failure, such as bad SQL or a connection problem, returns the empty
                ' DataTable created above. Callers therefore see zero rows and cannot tell a
                ' failed query from an empty result.
                Return dt
            End Try
        End Function

        Public Shared Function RecordExists(ByVal code As Object, ByVal connection As Object) As Boolean
            Dim sqltxt As String
            Dim cmdd As MySqlCommand
            Dim reader As MySqlDataReader
            Dim found As Boolean

            sqltxt = "select phyCode from phy where phyCode=?phyCode"
            cmdd = New MySqlCommand(sqltxt, connection)
            cmdd.Parameters.AddWithValue("?phyCode", code)
            reader = cmdd.ExecuteReader()
            ' Read() is true only when at least one row matches. The reader is closed on both
            ' branches because this connection allows one open reader at a time, and the next
            ' probe in GenerateUniqueName would otherwise fail.
            found = reader.Read()
            If found = False Then
                reader.Close()
                Return False
            Else
                reader.Close()
                Return True
            End If
        End Function

        ''' <summary>
        ''' Column values are read by position from 0 through 20, not by name, so this depends on
        ''' the column order of phy. A NULL in any of these columns makes its conversion throw.
        ''' </summary>
        Public Shared Function ReadRecord(ByVal code As Object, ByVal connection As Object) As hr.BoardRecord

            Dim tmp1 As New hr.BoardRecord
            Dim sqltxt As String
            sqltxt = "select * from phy where phyCode=?phyCode"
            Dim cmdd As MySqlCommand
            Dim mydr As MySqlDataReader
            Dim hasRow As Boolean

            cmdd = New MySqlCommand(sqltxt, connection)
            cmdd.Parameters.AddWithValue("?phyCode", code)

            mydr = cmdd.ExecuteReader()
            hasRow = mydr.Read()
            If hasRow = True Then
                ' Column 0 goes to Sequence. InsertRecord and UpdateRecord never write it, so it
                ' comes only from the database.
                tmp1.Sequence = CLng(mydr.GetValue(0))
                tmp1.Timestamp = CDate(mydr.GetValue(1))
                tmp1.Label = CStr(mydr.GetValue(2))
                tmp1.Title = CStr(mydr.GetValue(3))
                tmp1.Notes = CStr(mydr.GetValue(4))
                tmp1.Rate = CDbl(mydr.GetValue(5))
                tmp1.Source = CStr(mydr.GetValue(6))
                tmp1.Target = CStr(mydr.GetValue(7))
                tmp1.Owner = CStr(mydr.GetValue(8))
                tmp1.Region = CStr(mydr.GetValue(9))
                tmp1.Author = CStr(mydr.GetValue(10))
                tmp1.Category = CStr(mydr.GetValue(11))
                tmp1.Weight = CDbl(mydr.GetValue(12))
                tmp1.Offset = CDbl(mydr.GetValue(13))
                tmp1.Ratio = CDbl(mydr.GetValue(14))
                tmp1.Scale = CDbl(mydr.GetValue(15))
                tmp1.Kind = CStr(mydr.GetValue(16))
                tmp1.Margin = CDbl(mydr.GetValue(17))
                tmp1.Padding = CDbl(mydr.GetValue(18))
                tmp1.Depth = CDbl(mydr.GetValue(19))

                tmp1.Comment = CStr(mydr.GetValue(20))
                mydr.Close()
                Return tmp1
            Else
                ' With no matching row, the caller gets a new BoardRecord holding default values,
                ' which looks like a real record. Check RecordExists first when that difference
                ' matters.
                mydr.Close()
                Return tmp1
            End If
        End Function

        ''' <summary>
        ''' record must be an hr.BoardRecord, or every CType below throws. The method returns True
        ''' when the insert reports at least one affected row.
        ''' </summary>
        Public Shared Function InsertRecord(ByVal record As Object, ByVal connection As Object) As Boolean
            Dim sqltxt As String
            Dim params() As MySqlParameter
            Dim cmdd As MySqlCommand

            ' phyCode is not in the column list: phy takes it from city, the entry number (Label).
            sqltxt = "insert into phy(clientCode,city,province,country,phyOrderNo,phyBillno,YSBillNo,phyDateTime,subject,unit,Amount1,field1,field2,field3,field4,Amount2,ClientPrice,KLPrice,LMPrice,OtherPrice) " & _
"values(?clientCode,?city,?province,?country,?phyOrderNo,?phyBillno,?YSBillNo,?phyDateTime,?subject,?unit,?Amount1,?field1,?field2,?field3,?field4,?Amount2,?ClientPrice,?KLPrice,?LMPrice,?OtherPrice)"
            ' The parameter names here fix where each property lands. For example, Label goes to
            ' city, Owner to clientCode, Rate to phyOrderNo, and Comment to OtherPrice.
            ' UpdateRecord repeats this array, so a change here must be made there too.
            params = New MySqlParameter() { _
                New MySqlParameter("?phyDateTime", MySqlDbType.DateTime), _
                New MySqlParameter("?city", MySqlDbType.VarChar), _
                New MySqlParameter("?province", MySqlDbType.VarChar), _
                New MySqlParameter("?country", MySqlDbType.VarChar), _
                New MySqlParameter("?phyOrderNo", MySqlDbType.Decimal), _
                New MySqlParameter("?phyBillno", MySqlDbType.VarChar), _
                New MySqlParameter("?YSBillNo", MySqlDbType.VarChar), _
                New MySqlParameter("?clientCode", MySqlDbType.VarChar), _
                New MySqlParameter("?subject", MySqlDbType.VarChar), _
                New MySqlParameter("?unit", MySqlDbType.VarChar), _
                New MySqlParameter("?Amount1", MySqlDbType.VarChar), _
                New MySqlParameter("?field1", MySqlDbType.Decimal), _
                New MySqlParameter("?field2", MySqlDbType.Decimal), _
                New MySqlParameter("?field3", MySqlDbType.Decimal), _
                New MySqlParameter("?field4", MySqlDbType.Decimal), _
                New MySqlParameter("?Amount2", MySqlDbType.VarChar), _
                New MySqlParameter("?ClientPrice", MySqlDbType.Decimal), _
                New MySqlParameter("?KLPrice", MySqlDbType.Decimal), _
                New MySqlParameter("?LMPrice", MySqlDbType.Decimal), _
                New MySqlParameter("?OtherPrice", MySqlDbType.VarChar)}
            cmdd = New MySqlCommand(sqltxt, connection)

            If (params IsNot Nothing) Then cmdd.Parameters.AddRange(params)
            ' Each params index is one position behind the ReadRecord column it mirrors: params(0)
            ' takes Timestamp (column 1), through params(19), which takes Comment (column 20). The
            ' parameters are matched to the SQL by name, so the array order matters only for these
            ' index assignments.
            params(0).Value = CType(record, hr.BoardRecord).Timestamp
            params(1).Value = CType(record, hr.BoardRecord).Label
            params(2).Value = CType(record, hr.BoardRecord).Title
            params(3).Value = CType(record, hr.BoardRecord).Notes
            params(4).Value = CType(record, hr.BoardRecord).Rate
            params(5).Value = CType(record, hr.BoardRecord).Source
            params(6).Value = CType(record, hr.BoardRecord).Target
            ' Owner is written to clientCode, the column that GetTableByFilter searches.
            params(7).Value = CType(record, hr.BoardRecord).Owner
            params(8).Value = CType(record, hr.BoardRecord).Region
            params(9).Value = CType(record, hr.BoardRecord).Author
            params(10).Value = CType(record, hr.BoardRecord).Category
            params(11).Value = CType(record, hr.BoardRecord).Weight
            params(12).Value = CType(record, hr.BoardRecord).Offset
            params(13).Value = CType(record, hr.BoardRecord).Ratio
            params(14).Value = CType(record, hr.BoardRecord).Scale
            params(15).Value = CType(record, hr.BoardRecord).Kind
            params(16).Value = CType(record, hr.BoardRecord).Margin
            params(17).Value = CType(record, hr.BoardRecord).Padding
            params(18).Value = CType(record, hr.BoardRecord).Depth
            params(19).Value = CType(record, hr.BoardRecord).Comment
            ' ExecuteNonQuery returns the number of affected rows, so a single-row insert returns
            ' True. Any database error is thrown to the caller rather than caught.
            If cmdd.ExecuteNonQuery > 0 Then Return True Else Return False

        End Function

        ''' <summary>
        ''' Every column in the SET list is overwritten from record, and code picks the row through
        ''' phyCode. A code that matches no row returns False without raising an error.
        ''' </summary>
        Public Shared Function UpdateRecord(ByVal record As Object, ByVal code As Object, ByVal connection As Object) As Boolean
            Dim sqltxt As String
            Dim params() As MySqlParameter
            Dim cmdd As MySqlCommand
            sqltxt = "update phy set " & _
                "clientCode=?clientCode," & _
                "city=?city," & _
                "province=?province," & _
                "country=?country," & _
                "phyOrderNo=?phyOrderNo," & _
                "phyBillno=?phyBillno," & _
                "YSBillNo=?YSBillNo," & _
                "phyDateTime=?phyDateTime," & _
                "subject=?subject," & _
                "unit=?unit," & _
                "Amount1=?Amount1," & _
                "field1=?field1," & _
                "field2=?field2," & _
                "field3=?field3," & _
                "field4=?field4," & _
                "Amount2=?Amount2," & _
                "ClientPrice=?ClientPrice," & _
                "KLPrice=?KLPrice," & _
                "LMPrice=?LMPrice," & _
                "OtherPrice=?OtherPrice " & _
                "where phyCode=?phyCode"
            params = New MySqlParameter() { _
                New MySqlParameter("?phyDateTime", MySqlDbType.DateTime), _
                New MySqlParameter("?city", MySqlDbType.VarChar), _
                New MySqlParameter("?province", MySqlDbType.VarChar), _
                New MySqlParameter("?country", MySqlDbType.VarChar), _
                New MySqlParameter("?phyOrderNo", MySqlDbType.Decimal), _
                New MySqlParameter("?phyBillno", MySqlDbType.VarChar), _
                New MySqlParameter("?YSBillNo", MySqlDbType.VarChar), _
                New MySqlParameter("?clientCode", MySqlDbType.VarChar), _
                New MySqlParameter("?subject", MySqlDbType.VarChar), _
                New MySqlParameter("?unit", MySqlDbType.VarChar), _
                New MySqlParameter("?Amount1", MySqlDbType.VarChar), _
                New MySqlParameter("?field1", MySqlDbType.Decimal), _
                New MySqlParameter("?field2", MySqlDbType.Decimal), _
                New MySqlParameter("?field3", MySqlDbType.Decimal), _
                New MySqlParameter("?field4", MySqlDbType.Decimal), _
                New MySqlParameter("?Amount2", MySqlDbType.VarChar), _
                New MySqlParameter("?ClientPrice", MySqlDbType.Decimal), _
                New MySqlParameter("?KLPrice", MySqlDbType.Decimal), _
                New MySqlParameter("?LMPrice", MySqlDbType.Decimal), _
                New MySqlParameter("?OtherPrice", MySqlDbType.VarChar)}
            cmdd = New MySqlCommand(sqltxt, connection)
            If (params IsNot Nothing) Then cmdd.Parameters.AddRange(params)
            ' ?phyCode is added after the shared array, so it appears only in the WHERE clause and
            ' leaves the index assignments below unchanged.
            cmdd.Parameters.AddWithValue("?phyCode", code)
            params(0).Value = CType(record, hr.BoardRecord).Timestamp
            params(1).Value = CType(record, hr.BoardRecord).Label
            params(2).Value = CType(record, hr.BoardRecord).Title
            params(3).Value = CType(record, hr.BoardRecord).Notes
            params(4).Value = CType(record, hr.BoardRecord).Rate
            params(5).Value = CType(record, hr.BoardRecord).Source
            params(6).Value = CType(record, hr.BoardRecord).Target
            params(7).Value = CType(record, hr.BoardRecord).Owner
            params(8).Value = CType(record, hr.BoardRecord).Region
            params(9).Value = CType(record, hr.BoardRecord).Author
            params(10).Value = CType(record, hr.BoardRecord).Category
            params(11).Value = CType(record, hr.BoardRecord).Weight
            params(12).Value = CType(record, hr.BoardRecord).Offset
            params(13).Value = CType(record, hr.BoardRecord).Ratio
            params(14).Value = CType(record, hr.BoardRecord).Scale
            params(15).Value = CType(record, hr.BoardRecord).Kind
            params(16).Value = CType(record, hr.BoardRecord).Margin
            params(17).Value = CType(record, hr.BoardRecord).Padding
            params(18).Value = CType(record, hr.BoardRecord).Depth
            params(19).Value = CType(record, hr.BoardRecord).Comment

            If cmdd.ExecuteNonQuery > 0 Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Deletes the phy row whose phyCode equals code. The method returns True if a row was
        ''' removed and False if none matched.
        ''' </summary>
        Public Shared Function RunCommand(ByVal code As Object, ByVal connection As Object) As Boolean

            Dim sqltxt As String
            sqltxt = "delete from phy where phyCode=?phyCode"
            Dim cmdd As MySqlCommand

            cmdd = New MySqlCommand(sqltxt, connection)
            cmdd.Parameters.AddWithValue("?phyCode", code)

            If cmdd.ExecuteNonQuery > 0 Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Shared Function GenerateUniqueName(ByVal connection As Object) As String

            Dim tmpstr As String = ""
            ' The prefix is the current date with a four-digit year, then a two-digit month and a
            ' two-digit day. For example, month 3 and day 7 give a prefix that ends in "0307".
            tmpstr = Now.Year.ToString & Format(Now.Month, "00") & Format(Now.Day, "00")

            ' Candidates are tried in order: prefix & "0001", then "0002", and so on. The first
            ' code that RecordExists does not find is returned, so a day with 41 existing codes
            ' costs 42 queries and yields suffix "0042".
            For s As Integer = 1 To 9999
                If Not RecordExists(tmpstr & Format(s, "0000"), connection) Then
                    Return tmpstr & Format(s, "0000")
                End If
            Next

            ' Once all 9999 suffixes for the day are taken, the method returns an empty string,
            ' and callers must handle that case.
            Return ""

        End Function

    End Class
End Namespace
