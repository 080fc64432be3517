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
        ''' Rows whose date falls on the start day, the end day or between, oldest first. On a
        ''' failure an empty table comes back, as from the other readers.
        ''' </summary>
        Public Shared Function xnu(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As DataTable
            Dim sqltxt As String = "select cast(phyDateTime as char) phyDateTime,city,province,country,phyOrderNo,phyBillno,YSBillNo,clientCode,subject,unit,Amount1,field1,field2,field3,field4,Amount2,ClientPrice,KLPrice,LMPrice,OtherPrice from phy where phyDateTime>=?startDay and phyDateTime<?afterEndDay order by phyDateTime"
            Dim dt As New DataTable("phy")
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
        ''' The totals of the same rows in the fields the footer shows: Rate (phyOrderNo), Weight,
        ''' Offset, Ratio and Scale (field1 to field4) and Margin (ClientPrice). No rows, or a
        ''' failure, give zeros.
        ''' </summary>
        Public Shared Function xnw(ByVal startPicker As Object, ByVal endPicker As Object, ByVal connection As MySqlConnection) As hr.BoardRecord
            Dim sqltxt As String = "select coalesce(sum(phyOrderNo),0),coalesce(sum(field1),0),coalesce(sum(field2),0),coalesce(sum(field3),0),coalesce(sum(field4),0),coalesce(sum(ClientPrice),0) from phy where phyDateTime>=?startDay and phyDateTime<?afterEndDay"
            Dim totals As New hr.BoardRecord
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

        ' The whole start day through the whole end day, whatever time the pickers hold.
        Private Shared Sub AddRange(ByVal cmdd As MySqlCommand, ByVal startPicker As Object, ByVal endPicker As Object)
            cmdd.Parameters.AddWithValue("?startDay", CType(startPicker, DateTimePicker).Value.Date)
            cmdd.Parameters.AddWithValue("?afterEndDay", CType(endPicker, DateTimePicker).Value.Date.AddDays(1))
        End Sub
    End Class
End Namespace
