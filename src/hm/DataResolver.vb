Imports MySql.Data.MySqlClient

Namespace hm
    ''' <summary>
    ''' The inquiry statistics (DataReports.DataReportForm): the phy rows of the days chosen on the
    ''' two pickers, and their totals. The detail leaves phyCode out, so its twenty columns line up
    ''' with the footer grid's twenty, and each total stands under its own column. Its first column
    ''' is text, as the screen's filler row puts "" there.
    ''' </summary>
    Friend Class DataResolver
        ''' <summary>
        ''' Rows whose date falls on the start day, the end day or between, oldest first. A failed
        ''' query throws, so the screen's worker reports it.
        ''' </summary>
        Public Shared Function GetDetailTable(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As DataTable
            Return FillRange("select cast(phyDateTime as char) phyDateTime,city,province,country,phyOrderNo,phyBillno,YSBillNo,clientCode,subject,unit,Amount1,field1,field2,field3,field4,Amount2,ClientPrice,KLPrice,LMPrice,OtherPrice from phy where phyDateTime>=?from and phyDateTime<?until order by phyDateTime", "phy", DayOf(startPicker), DayOf(endPicker).AddDays(1), connection)
        End Function

        ''' <summary>
        ''' The totals of the same rows in the fields the footer shows: Rate (phyOrderNo), Weight,
        ''' Offset, Ratio and Scale (field1 to field4) and Margin (ClientPrice). No rows give zeros;
        ''' a failed query throws.
        ''' </summary>
        Public Shared Function GetHeaderRecord(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As hr.BoardRecord
            Dim totals As New hr.BoardRecord
            ReadTotals("select coalesce(sum(phyOrderNo),0),coalesce(sum(field1),0),coalesce(sum(field2),0),coalesce(sum(field3),0),coalesce(sum(field4),0),coalesce(sum(ClientPrice),0) from phy where phyDateTime>=?from and phyDateTime<?until", totals, DayOf(startPicker), DayOf(endPicker).AddDays(1), connection)
            Return totals
        End Function

        ' The day a picker holds, whatever its time.
        Friend Shared Function DayOf(ByVal picker As Object) As Date
            Return CType(picker, DateTimePicker).Value.Date
        End Function

        ' The rows of a statement over the dates from ?from up to, not including, ?until.
        Friend Shared Function FillRange(ByVal sqltxt As String, ByVal tableName As String, ByVal from As Date, ByVal until As Date, ByVal connection As MySqlConnection) As DataTable
            Dim dt As New DataTable(tableName)
            Dim cmdd As New MySqlCommand(sqltxt, connection)
            cmdd.Parameters.AddWithValue("?from", from)
            cmdd.Parameters.AddWithValue("?until", until)
            Dim adapter As New MySqlDataAdapter(cmdd)
            adapter.Fill(dt)
            Return dt
        End Function

        ' The six sums of a statement over the same dates, into the footer's fields.
        Friend Shared Sub ReadTotals(ByVal sqltxt As String, ByVal totals As Timing.TimestampRecord, ByVal from As Date, ByVal until As Date, ByVal connection As MySqlConnection)
            Dim reader As MySqlDataReader = Nothing
            Try
                Dim cmdd As New MySqlCommand(sqltxt, connection)
                cmdd.Parameters.AddWithValue("?from", from)
                cmdd.Parameters.AddWithValue("?until", until)
                reader = cmdd.ExecuteReader()
                If reader.Read() Then
                    totals.Rate = CDbl(reader.GetValue(0))
                    totals.Weight = CDbl(reader.GetValue(1))
                    totals.Offset = CDbl(reader.GetValue(2))
                    totals.Ratio = CDbl(reader.GetValue(3))
                    totals.Scale = CDbl(reader.GetValue(4))
                    totals.Margin = CDbl(reader.GetValue(5))
                End If
            Finally
                If reader IsNot Nothing Then reader.Close()
            End Try
        End Sub
    End Class
End Namespace
