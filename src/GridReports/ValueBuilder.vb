Imports MySql.Data.MySqlClient

''' <summary>
''' The monthly payment statistics (GridReports.ReportGridForm): the 支出流水 rows of the months
''' chosen on the two pickers, and their totals, read as hm.DataResolver reads the inquiry ones. The
''' detail leaves ID out, so its twenty columns line up with the footer grid's twenty. Its first
''' column is text, as the screen's filler row puts "" there.
''' </summary>
Friend Class ValueBuilder
    ''' <summary>
    ''' Rows from the first day of the start month to the last day of the end month, oldest first.
    ''' A failed query throws, so the screen's worker reports it.
    ''' </summary>
    Public Shared Function GetDetailTable(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As DataTable
        Return hm.DataResolver.FillRange("select cast(日期 as char) 日期,酒店编号,供应商ID,帐户ID,索取费用,重量,合计,易腐费用,配送费用,运费,其他费用,现金支付,每件金额,出库重量,国际运费,备注,领用人,开始时间,结束时间,单号 from 支出流水 where 日期>=?from and 日期<?until order by 日期", "支出流水", MonthOf(startPicker), MonthOf(endPicker).AddMonths(1), connection)
    End Function

    ''' <summary>
    ''' The totals of the same rows in the fields the footer shows: Rate (索取费用), Weight (现金支付),
    ''' Offset (每件金额), Ratio (出库重量), Scale (国际运费) and Margin (领用人). No rows give zeros;
    ''' a failed query throws.
    ''' </summary>
    Public Shared Function GetHeaderRecord(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As Timing.TimestampRecord
        Dim totals As New Timing.TimestampRecord
        hm.DataResolver.ReadTotals("select coalesce(sum(索取费用),0),coalesce(sum(现金支付),0),coalesce(sum(每件金额),0),coalesce(sum(出库重量),0),coalesce(sum(国际运费),0),coalesce(sum(领用人),0) from 支出流水 where 日期>=?from and 日期<?until", totals, MonthOf(startPicker), MonthOf(endPicker).AddMonths(1), connection)
        Return totals
    End Function

    ' The first day of the month a picker holds.
    Private Shared Function MonthOf(ByVal picker As Object) As Date
        Dim day As Date = hm.DataResolver.DayOf(picker)
        Return New Date(day.Year, day.Month, 1)
    End Function
End Class
