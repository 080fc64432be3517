' Reads and writes rows of the 支出流水 table over a MySQL connection that each caller passes in as a
' loosely typed object, which every method casts to MySqlConnection. No method here opens the
' connection. The list queries build SQL text and hand it to FillDataTable, which turns any query
' error into an empty DataTable. ReadRecord, SaveRecord and UpdateRecord move the twenty fields of
' a Timing.TimestampRecord to and from the table, so their field order has to agree.
' GenerateUniqueCode calls HasRecords repeatedly to find a day-prefixed code that no row uses yet
' as its ID.
Namespace App.Data4
''' <summary>
''' Every member is Shared and the class keeps no fields, so no state carries over between calls;
''' all context comes in through the arguments.
''' </summary>
Class DataAccess5
    ''' <summary>
    ''' Both range arguments must be DateTimePicker controls, because CType throws for anything
    ''' else. Only the picked day counts, as a zero-padded yyyy-MM-dd string, and strings in that
    ''' form sort the same way as the dates they hold. Both ends are therefore whole days and
    ''' inclusive: a row stamped late in the evening of the end day still matches.
    ''' </summary>
    Public Shared Function BuildDateRangeTable(ByVal 开始时间, ByVal 结束时间, ByVal myConnection) As DataTable
        Dim 数据 As DataTable
        Dim 语句 As String
        Dim 表名 As String
        语句 = "SELECT 支出流水.*,AccountName 支出帐户名称 FROM 支出流水 join Account on Account.id=支出流水.帐户ID LEFT join 银行开户行 on 银行开户行.ID=Account.BankID WHERE DATE_FORMAT(日期,'%Y-%m-%d')>='" & Format(CType(开始时间, DateTimePicker).Value, "yyyy-MM-dd") & "' and DATE_FORMAT(日期,'%Y-%m-%d')<='" & Format(CType(结束时间, DateTimePicker).Value, "yyyy-MM-dd") & "' order by 日期 desc"
        表名 = "支出流水"
        数据 = FillDataTable(语句, 表名, myConnection)
        Return 数据
    End Function
    ''' <summary>
    ''' Returns every row for one supplier, newest first. The ID goes through CStr and
    ''' MySqlHelper.EscapeString before it is placed inside quotes, so it is compared as a string
    ''' literal.
    ''' </summary>
    Public Shared Function LoadFilteredTable(ByVal 供应商ID, ByVal myConnection) As DataTable
        Dim 数据 As DataTable
        Dim 语句 As String
        Dim 表名 As String
        语句 = "SELECT 支出流水.*,AccountName 支出帐户名称 FROM 支出流水 join Account on Account.id=支出流水.帐户ID LEFT join 银行开户行 on 银行开户行.ID=Account.BankID WHERE 支出流水.供应商ID='" & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(供应商ID)) & "' order by 日期 desc"
        表名 = "支出流水"
        数据 = FillDataTable(语句, 表名, myConnection)
        Return 数据
    End Function
    ''' <summary>
    ''' Uses the same join and supplier filter as LoadFilteredTable but keeps only rows with 已结算=0,
    ''' which ExecuteCommand can set back. There is no ORDER BY, so the server decides the row
    ''' order.
    ''' </summary>
    Public Shared Function LoadTableByKey(ByVal 供应商ID, ByVal myConnection) As DataTable
        Dim 数据 As DataTable
        Dim 语句 As String
        Dim 表名 As String
        语句 = "SELECT 支出流水.*,AccountName 支出帐户名称 FROM 支出流水 join Account on Account.id=支出流水.帐户ID LEFT join 银行开户行 on 银行开户行.ID=Account.BankID WHERE 已结算=0 and 支出流水.供应商ID='" & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(供应商ID)) & "'"
        表名 = "支出流水"
        数据 = FillDataTable(语句, 表名, myConnection)
        Return 数据
    End Function
    ''' <summary>
    ''' Counts the rows whose date falls in the inclusive range and sums their cash payments. The
    ''' second value is cash paid minus claimed fees, and the third is cash paid alone.
    ''' </summary>
    Public Shared Function ReadSummaryByDateRange(ByVal 开始时间 As Date, ByVal 结束时间 As Date, ByVal myConnection As Object) As App.Metrics.MetricsSnapshot
        Dim maReader As Global.MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim 合计 As App.Metrics.MetricsSnapshot = New App.Metrics.MetricsSnapshot
        Try
            ' Uses the same whole-day, inclusive string comparison on 日期 as BuildDateRangeTable,
            ' but here the range arrives as plain Date values rather than controls.
            Dim sqlstr As String = "select COUNT(*),SUM(现金支付)-SUM(索取费用) 出纳支出,SUM(现金支付) 现金支付  from 支出流水 where DATE_FORMAT(日期,'%Y-%m-%d')>='" & Format(开始时间, "yyyy-MM-dd") & "' and DATE_FORMAT(日期,'%Y-%m-%d')<='" & Format(结束时间, "yyyy-MM-dd") & "'"
            Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand = New Global.MySql.Data.MySqlClient.MySqlCommand(sqlstr, CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
            maReader = 命令.ExecuteReader
            ' An aggregate without GROUP BY always yields one row, so Read succeeds even when
            ' nothing matches. In that case the count is 0 and the sums are NULL, CDbl throws, and
            ' the catch returns the snapshot with its default values.
            If maReader.Read Then
                合计.Counter = maReader.GetInt32(0)
                合计.Ratio = CDbl(maReader.GetValue(1))
                合计.Weight = CDbl(maReader.GetValue(2))
                ' The reader is closed before returning on each branch because a MySqlConnection
                ' carries only one open reader at a time; leaving it open would make the caller's
                ' next command on this connection fail.
                maReader.Close()
                Return 合计
            Else
                maReader.Close()
                Return 合计
            End If
        Catch ex As Exception
            ' maReader starts as Nothing, so if building or executing the command threw, Close
            ' raises again and the inner Try swallows it. Any failure, including a bad connection,
            ' therefore returns the default snapshot, which callers cannot tell apart from a range
            ' with no rows.
            Try
                maReader.Close()
            Catch ex2 As Exception
            End Try
            Return 合计
        End Try
    End Function
    ''' <summary>
    ''' Fills a new DataSet through a data adapter and returns the table registered under 表名. On any
    ''' exception it returns the empty DataTable created beforehand instead of raising, so the table
    ''' alone does not show a caller whether the query failed or simply found nothing.
    ''' </summary>
    Public Shared Function FillDataTable(ByVal 语句, ByVal 表名, ByVal myConnection) As DataTable
        Dim maAdapter As Global.MySql.Data.MySqlClient.MySqlDataAdapter
        maAdapter = New Global.MySql.Data.MySqlClient.MySqlDataAdapter()
        Dim maSet As DataSet
        maSet = New DataSet()
        Dim 数据 As DataTable
        数据 = New DataTable
        Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand
        命令 = New Global.MySql.Data.MySqlClient.MySqlCommand(CStr(语句), CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        Try
            maAdapter.SelectCommand = 命令
            maAdapter.Fill(maSet, CStr(表名))
            数据 = (maSet.Tables(CStr(表名)))
            Return 数据
        Catch ex As Exception
            Return 数据
        End Try
    End Function
    ''' <summary>
    ''' Returns True when a 支出流水 row has this ID. The selected 重量 column is never read; only whether
    ''' Read finds a row matters. The ID is bound as a parameter, so any value can be passed without
    ''' quoting.
    ''' </summary>
    Public Shared Function HasRecords(ByVal ID, ByVal myConnection) As Boolean
        Dim sqlstr As String
        Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand
        Dim maReader As Global.MySql.Data.MySqlClient.MySqlDataReader
        sqlstr = "select 重量 from 支出流水 where ID=@ID"
        命令 = New Global.MySql.Data.MySqlClient.MySqlCommand(sqlstr, CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        命令.Parameters.AddWithValue("@ID", ID)
        maReader = 命令.ExecuteReader
        If maReader.Read Then
            maReader.Close()
            Return True
        Else
            maReader.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Fields are read by ordinal, so the column order of 支出流水 fixes the mapping. Ordinals 1 to 20
    ''' are assumed to come from 支出流水 ahead of the joined tables' columns. Adding or reordering
    ''' columns there shifts every later field. Ordinal 0 is the ID, the code itself; Sequence is left
    ''' for the caller.
    ''' </summary>
    Public Shared Function ReadRecord(ByVal ID, ByVal myConnection) As Timing.TimestampRecord
        ' When no row matches, this fresh record is returned with all default fields, and callers
        ' get no other signal that the ID is unknown.
        Dim 支出 As Timing.TimestampRecord
        支出 = New Timing.TimestampRecord
        Dim sqlstr As String
        sqlstr = "select * from 支出流水 left join 物流公司 on 物流公司.ID=支出流水.供应商ID left join 供应商 on 供应商.ID=支出流水.供应商ID where 支出流水.ID=@ID"
        Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand
        命令 = New Global.MySql.Data.MySqlClient.MySqlCommand(sqlstr, CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        命令.Parameters.AddWithValue("@ID", ID)
        Dim maReader As Global.MySql.Data.MySqlClient.MySqlDataReader
        maReader = 命令.ExecuteReader
        If maReader.Read Then
            支出.Timestamp = CDate(maReader.GetValue(1))
            支出.Label = CStr(maReader.GetValue(2))
            支出.Title = CStr(maReader.GetValue(3))
            支出.Notes = CStr(maReader.GetValue(4))
            支出.Rate = CDbl(maReader.GetValue(5))
            支出.Source = CStr(maReader.GetValue(6))
            支出.Target = CStr(maReader.GetValue(7))
            支出.Owner = CStr(maReader.GetValue(8))
            支出.Region = CStr(maReader.GetValue(9))
            支出.Author = CStr(maReader.GetValue(10))
            支出.Category = CStr(maReader.GetValue(11))
            支出.Weight = CDbl(maReader.GetValue(12))
            支出.Offset = CDbl(maReader.GetValue(13))
            支出.Ratio = CDbl(maReader.GetValue(14))
            支出.Scale = CDbl(maReader.GetValue(15))
            支出.Kind = CStr(maReader.GetValue(16))
            支出.Margin = CDbl(maReader.GetValue(17))
            支出.Padding = CDbl(maReader.GetValue(18))
            支出.Depth = CDbl(maReader.GetValue(19))
            支出.Comment = CStr(maReader.GetValue(20))
            maReader.Close()
            Return 支出
        Else
            maReader.Close()
            Return 支出
        End If
    End Function
    Public Shared Function SaveRecord(ByVal 支出, ByVal myConnection) As Boolean
        Dim 语句 As String
        Dim 参数 As Global.MySql.Data.MySqlClient.MySqlParameter()
        Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand
        语句 = "insert into 支出流水(酒店编号,日期,供应商ID,`帐户ID`,索取费用,重量,合计,易腐费用,配送费用,运费,其他费用,现金支付,每件金额,出库重量,国际运费,备注,领用人,开始时间,结束时间,单号)values(@酒店编号,@日期,@供应商ID,@帐户ID,@索取费用,@重量,@合计,@易腐费用,@配送费用,@运费,@其他费用,@现金支付,@每件金额,@出库重量,@国际运费,@备注,@领用人,@开始时间,@结束时间,@单号)"
        参数 = New Global.MySql.Data.MySqlClient.MySqlParameter() {
            New Global.MySql.Data.MySqlClient.MySqlParameter("@日期", Global.MySql.Data.MySqlClient.MySqlDbType.DateTime),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@酒店编号", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@供应商ID", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@帐户ID", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@索取费用", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@重量", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@合计", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@易腐费用", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@配送费用", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@运费", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@其他费用", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@现金支付", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@每件金额", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@出库重量", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@国际运费", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@备注", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@领用人", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@开始时间", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@结束时间", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@单号", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar)}
        命令 = New Global.MySql.Data.MySqlClient.MySqlCommand(语句, CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        If 参数 IsNot Nothing Then
            命令.Parameters.AddRange(参数)
        End If
        参数(0).Value = CType(支出, Timing.TimestampRecord).Timestamp
        参数(1).Value = CType(支出, Timing.TimestampRecord).Label
        参数(2).Value = CType(支出, Timing.TimestampRecord).Title
        参数(3).Value = CType(支出, Timing.TimestampRecord).Notes
        参数(4).Value = CType(支出, Timing.TimestampRecord).Rate
        参数(5).Value = CType(支出, Timing.TimestampRecord).Source
        参数(6).Value = CType(支出, Timing.TimestampRecord).Target
        参数(7).Value = CType(支出, Timing.TimestampRecord).Owner
        参数(8).Value = CType(支出, Timing.TimestampRecord).Region
        参数(9).Value = CType(支出, Timing.TimestampRecord).Author
        参数(10).Value = CType(支出, Timing.TimestampRecord).Category
        参数(11).Value = CType(支出, Timing.TimestampRecord).Weight
        参数(12).Value = CType(支出, Timing.TimestampRecord).Offset
        参数(13).Value = CType(支出, Timing.TimestampRecord).Ratio
        参数(14).Value = CType(支出, Timing.TimestampRecord).Scale
        参数(15).Value = CType(支出, Timing.TimestampRecord).Kind
        参数(16).Value = CType(支出, Timing.TimestampRecord).Margin
        参数(17).Value = CType(支出, Timing.TimestampRecord).Padding
        参数(18).Value = CType(支出, Timing.TimestampRecord).Depth
        参数(19).Value = CType(支出, Timing.TimestampRecord).Comment
        ' ExecuteNonQuery returns the number of affected rows; a single successful insert gives 1,
        ' which yields True.
        If 命令.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function UpdateRecord(ByVal 支出, ByVal ID, ByVal myConnection) As Boolean
        Dim 语句 As String
        Dim 参数 As Global.MySql.Data.MySqlClient.MySqlParameter()
        Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand
        语句 = "update 支出流水 set  日期=@日期,供应商ID=@供应商ID,`帐户ID`=@帐户ID,索取费用=@索取费用,重量=@重量,合计=@合计,易腐费用=@易腐费用,配送费用=@配送费用,运费=@运费,其他费用=@其他费用,现金支付=@现金支付,每件金额=@每件金额,出库重量=@出库重量,国际运费=@国际运费,备注=@备注,领用人=@领用人,开始时间=@开始时间,结束时间=@结束时间,单号=@单号 where ID=@ID"
        参数 = New Global.MySql.Data.MySqlClient.MySqlParameter() {
            New Global.MySql.Data.MySqlClient.MySqlParameter("@日期", Global.MySql.Data.MySqlClient.MySqlDbType.DateTime),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@酒店编号", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@供应商ID", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@帐户ID", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@索取费用", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@重量", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@合计", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@易腐费用", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@配送费用", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@运费", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@其他费用", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@现金支付", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@每件金额", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@出库重量", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@国际运费", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@备注", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@领用人", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@开始时间", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@结束时间", Global.MySql.Data.MySqlClient.MySqlDbType.Decimal),
            New Global.MySql.Data.MySqlClient.MySqlParameter("@单号", Global.MySql.Data.MySqlClient.MySqlDbType.VarChar)}
        命令 = New Global.MySql.Data.MySqlClient.MySqlCommand(语句, CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        命令.Parameters.AddWithValue("@ID", ID)
        If 参数 IsNot Nothing Then
            命令.Parameters.AddRange(参数)
        End If
        参数(0).Value = CType(支出, Timing.TimestampRecord).Timestamp
        参数(1).Value = CType(支出, Timing.TimestampRecord).Label
        参数(2).Value = CType(支出, Timing.TimestampRecord).Title
        参数(3).Value = CType(支出, Timing.TimestampRecord).Notes
        参数(4).Value = CType(支出, Timing.TimestampRecord).Rate
        参数(5).Value = CType(支出, Timing.TimestampRecord).Source
        参数(6).Value = CType(支出, Timing.TimestampRecord).Target
        参数(7).Value = CType(支出, Timing.TimestampRecord).Owner
        参数(8).Value = CType(支出, Timing.TimestampRecord).Region
        参数(9).Value = CType(支出, Timing.TimestampRecord).Author
        参数(10).Value = CType(支出, Timing.TimestampRecord).Category
        参数(11).Value = CType(支出, Timing.TimestampRecord).Weight
        参数(12).Value = CType(支出, Timing.TimestampRecord).Offset
        参数(13).Value = CType(支出, Timing.TimestampRecord).Ratio
        参数(14).Value = CType(支出, Timing.TimestampRecord).Scale
        参数(15).Value = CType(支出, Timing.TimestampRecord).Kind
        参数(16).Value = CType(支出, Timing.TimestampRecord).Margin
        参数(17).Value = CType(支出, Timing.TimestampRecord).Padding
        参数(18).Value = CType(支出, Timing.TimestampRecord).Depth
        参数(19).Value = CType(支出, Timing.TimestampRecord).Comment
        ' Returns False when the update touched no row, as happens when no row has that ID.
        If 命令.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sets 已结算 back to 0 for one row, which makes it appear again in LoadTableByKey's result for
    ''' its supplier. Returns False when no row matched.
    ''' </summary>
    Public Shared Function ExecuteCommand(ByVal 支出流水ID, ByVal myConnection) As Boolean
        Dim 语句 As String
        Dim 命令 As Global.MySql.Data.MySqlClient.MySqlCommand
        语句 = "UPDATE 支出流水 SET 已结算=0 WHERE ID=@ID"
        命令 = New Global.MySql.Data.MySqlClient.MySqlCommand(语句, CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        命令.Parameters.AddWithValue("@ID", 支出流水ID)
        If 命令.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The account name that the expense lists join in as 支出帐户名称; Nothing for an unknown account.
    ''' </summary>
    Public Shared Function ReadAccountName(ByVal 帐户ID, ByVal myConnection) As Object
        Dim 命令 As New Global.MySql.Data.MySqlClient.MySqlCommand("select AccountName from Account where id=@ID", CType(myConnection, Global.MySql.Data.MySqlClient.MySqlConnection))
        命令.Parameters.AddWithValue("@ID", 帐户ID)
        ' ExecuteScalar gives Nothing when no Account row has the ID, and DBNull when the row
        ' exists but AccountName is NULL.
        Return 命令.ExecuteScalar()
    End Function
    ''' <summary>
    ''' The sender argument is passed straight to HasRecords as the connection. The code is "B"
    ''' followed by today's year, two-digit month and two-digit day, then a four-digit counter. The
    ''' prefix is built once, so every candidate in one call shares it. For example, if the codes
    ''' ending 0001 and 0002 already exist as IDs, the result is the prefix followed by 0003, after
    ''' three queries.
    ''' </summary>
    Public Shared Function GenerateUniqueCode(ByVal sender) As String
        Dim str As String
        Dim 前缀 As String = ""
        Dim 数 As Integer
        Dim b As Boolean
        前缀 = "B" & Now.Year.ToString & Format(Now.Month, "00") & Format(Now.Day, "00")
        数 = 1
        Do
            ' A code counts as taken when a 支出流水 row has it as its ID.
            b = Not HasRecords(前缀 & Format(数, "0000"), sender)
            If b Then
                str = 前缀 & Format(数, "0000")
                Return str
            End If
            数 = 数 + 1
        Loop While 数 <= 9999
        ' All 9999 counters for today are taken, so an empty string is returned instead of a code;
        ' callers have to check for it before using the result as an ID.
        str = ""
        Return str
    End Function
End Class
End Namespace
