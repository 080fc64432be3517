Imports MySql.Data.MySqlClient

''' <summary>
''' The monthly payment statistics (GridReports.ReportGridForm): the 支出流水 rows of the months
''' chosen on the two pickers, and their totals. The detail leaves ID out, so its twenty columns line
''' up with the footer grid's twenty, and each total stands under its own column. Its first column
''' is text, as the screen's filler row puts "" there.
''' </summary>
Friend Class ValueBuilder
    ''' <summary>
    ''' Rows from the first day of the start month to the last day of the end month, oldest first.
    ''' On a failure an empty table comes back, as from the other readers.
    ''' </summary>
    Public Shared Function GetDetailTable(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As DataTable
        Dim sqltxt As String = "select cast(日期 as char) 日期,酒店编号,供应商ID,帐户ID,索取费用,重量,合计,易腐费用,配送费用,运费,其他费用,现金支付,每件金额,出库重量,国际运费,备注,领用人,开始时间,结束时间,单号 from 支出流水 where 日期>=?startMonth and 日期<?afterEndMonth order by 日期"
        Dim dt As New DataTable("支出流水")
        Try
            Dim cmdd As New MySqlCommand(sqltxt, connection)
            AddRange(cmdd, startPicker, endPicker)
            Dim adapter As New MySqlDataAdapter(cmdd)
            adapter.Fill(dt)
        Catch ex As Exception
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The totals of the same rows in the fields the footer shows: Rate (索取费用), Weight (现金支付),
    ''' Offset (每件金额), Ratio (出库重量), Scale (国际运费) and Margin (领用人). No rows, or a failure,
    ''' give zeros.
    ''' </summary>
    Public Shared Function GetHeaderRecord(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As Timing.TimestampRecord
        Dim sqltxt As String = "select coalesce(sum(索取费用),0),coalesce(sum(现金支付),0),coalesce(sum(每件金额),0),coalesce(sum(出库重量),0),coalesce(sum(国际运费),0),coalesce(sum(领用人),0) from 支出流水 where 日期>=?startMonth and 日期<?afterEndMonth"
        Dim totals As New Timing.TimestampRecord
        Dim reader As MySqlDataReader = Nothing
        Try
            Dim cmdd As New MySqlCommand(sqltxt, connection)
            AddRange(cmdd, startPicker, endPicker)
            reader = cmdd.ExecuteReader()
            If reader.Read() Then
                totals.Rate = CDbl(reader.GetValue(0))
                totals.Weight = CDbl(reader.GetValue(1))
                totals.Offset = CDbl(reader.GetValue(2))
                totals.Ratio = CDbl(reader.GetValue(3))
                totals.Scale = CDbl(reader.GetValue(4))
                totals.Margin = CDbl(reader.GetValue(5))
            End If
        Catch ex As Exception
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try
        Return totals
    End Function

    ' The whole start month through the whole end month, whatever day the pickers hold.
    Private Shared Sub AddRange(ByVal cmdd As MySqlCommand, ByVal startPicker As Object, ByVal endPicker As Object)
        Dim startDay As Date = CType(startPicker, DateTimePicker).Value
        Dim endDay As Date = CType(endPicker, DateTimePicker).Value
        cmdd.Parameters.AddWithValue("?startMonth", New Date(startDay.Year, startDay.Month, 1))
        cmdd.Parameters.AddWithValue("?afterEndMonth", New Date(endDay.Year, endDay.Month, 1).AddMonths(1))
    End Sub
End Class
