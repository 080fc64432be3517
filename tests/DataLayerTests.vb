Imports MySql.Data.MySqlClient
Imports Database

' The data classes whose SQL is written out in the source, run against the test database
' (connection string in APP_TEST_DB, schema from db/schema.sql). Each test opens its own
' connection and works on rows of its own, so tests of other areas can share the tables.
Public Class DataLayerTests

    Private Shared Function LastId(ByVal conn As MySqlConnection) As Long
        Return CLng(New MySqlCommand("select LAST_INSERT_ID()", conn).ExecuteScalar())
    End Function

    Private Shared Function Picker(ByVal value As Date) As DateTimePicker
        Dim p As New DateTimePicker()
        p.Value = value
        Return p
    End Function

    ' An inquiry as the add-inquiry screen builds it: the entry number, the date and the rest.
    Private Shared Function Inquiry(ByVal entryNo As String, ByVal day As Date, ByVal client As String) As hr.BoardRecord
        Dim r As New hr.BoardRecord()
        r.Timestamp = day
        r.Label = entryNo
        r.Title = "t"
        r.Notes = "n"
        r.Rate = 1.5
        r.Source = "s"
        r.Target = "g"
        r.Owner = client
        r.Region = "r"
        r.Author = "a"
        r.Category = "c"
        r.Weight = 2
        r.Offset = 3
        r.Ratio = 4
        r.Scale = 5
        r.Kind = "k"
        r.Margin = 6
        r.Padding = 7
        r.Depth = 8
        r.Comment = "m"
        Return r
    End Function

    <Fact>
    Public Sub PhyRowsByDateRangeIncludeBothEndDays()
        Using conn = Open()
            Run(conn, "delete from phy where phyDateTime between '2001-03-01' and '2001-03-31'")
            For Each d In {#3/4/2001#, #3/5/2001#, #3/7/2001#, #3/8/2001#}
                Assert.True(DataQueries.InsertRecord(Inquiry("9" & d.Day, d, "C"), conn))
            Next
            Dim t As DataTable = DataQueries.GetTableByDateRange(Picker(#3/5/2001 10:00:00 AM#), Picker(#3/7/2001#), conn)
            Dim labels = t.Rows.Cast(Of DataRow)().Select(Function(row) CStr(row("city"))).OrderBy(Function(s) s).ToArray()
            Assert.Equal(New String() {"95", "97"}, labels)
        End Using
    End Sub

    <Fact>
    Public Sub PhyRowsByClientCodeMatchOnlyThatClient()
        Using conn = Open()
            Run(conn, "delete from phy where clientCode in ('K1','K''2')")
            DataQueries.InsertRecord(Inquiry("1", #4/1/2001#, "K1"), conn)
            DataQueries.InsertRecord(Inquiry("2", #4/1/2001#, "K'2"), conn)
            Dim t As DataTable = DataQueries.GetTableByFilter("K'2", conn)
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("2", t.Rows(0)("city"))
        End Using
    End Sub

    <Fact>
    Public Sub PhyRowsByFilterTextAndFailedQueriesComeBackEmpty()
        Using conn = Open()
            Run(conn, "delete from phy where clientCode='F1'")
            DataQueries.InsertRecord(Inquiry("3", #5/1/2001#, "F1"), conn)
            Assert.Equal(1, DataQueries.GetTableByKey("phy_allOnly where clientCode='F1'", conn).Rows.Count)
            Dim failed As DataTable = DataQueries.GetTableByKey("no_such_table", conn)
            Assert.Equal(0, failed.Columns.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PhyRecordIsInsertedReadUpdatedAndDeleted()
        Using conn = Open()
            Dim code As Long = 200106010001
            Assert.True(DataQueries.InsertRecord(Inquiry(CStr(code), #6/1/2001#, "X"), conn))
            Assert.True(DataQueries.RecordExists(code, conn))

            Dim read As hr.BoardRecord = DataQueries.ReadRecord(code, conn)
            Assert.Equal(code, read.Sequence)
            Assert.Equal(#6/1/2001#, read.Timestamp)
            Assert.Equal(CStr(code), read.Label)
            Assert.Equal("X", read.Owner)
            Assert.Equal(1.5, read.Rate)
            Assert.Equal(8.0, read.Depth)
            Assert.Equal("m", read.Comment)

            read.Owner = "Y"
            read.Scale = 9
            Assert.True(DataQueries.UpdateRecord(read, code, conn))
            Dim updated As hr.BoardRecord = DataQueries.ReadRecord(code, conn)
            Assert.Equal("Y", updated.Owner)
            Assert.Equal(9.0, updated.Scale)

            Assert.True(DataQueries.RunCommand(code, conn))
            Assert.False(DataQueries.RecordExists(code, conn))
            Assert.False(DataQueries.RunCommand(code, conn))
            Assert.False(DataQueries.UpdateRecord(read, code, conn))
            Assert.Equal("", DataQueries.ReadRecord(code, conn).Label)
        End Using
    End Sub

    <Fact>
    Public Sub NewPhyCodeIsTheFirstFreeSerialOfToday()
        Using conn = Open()
            Dim today As Long = CLng(Format(Now, "yyyyMMdd")) * 10000
            Run(conn, "delete from phy where phyCode between @p0 and @p1", today, today + 9999)
            Run(conn, "insert into phy(city) values (@p0),(@p1)", today + 1, today + 2)
            Assert.Equal(CStr(today + 3), DataQueries.GenerateUniqueName(conn))
            Run(conn, "delete from phy where phyCode between @p0 and @p1", today, today + 9999)
        End Using
    End Sub

    <Fact>
    Public Sub ProductListByNameAndListing()
        Using conn = Open()
            Run(conn, "delete from product where P_name like 'zz-test%'")
            Run(conn, "insert into product(P_name, P_weight, P_tpye) values ('zz-test a', 1, '1'), ('zz-test b', 2, '0'), ('zz-test c', 0, '1')")
            ' The statements of the product picker (src/App/Views/MainForm.vb).
            Dim byName = App.Data3.SqlDataGateway.FillTable("select * from product where (P_weight>0) and (P_name like ""%zz-test%"") order by P_id ", "product", conn)
            Assert.Equal(2, byName.Rows.Count)
            Dim listed = App.Data3.SqlDataGateway.FillTable("select * from product where (P_tpye=""1"") and (P_weight>0) and (P_name like ""%zz-test%"") order by P_id ", "product", conn)
            Assert.Equal("zz-test a", listed.Rows.Cast(Of DataRow)().Single()("P_name"))
        End Using
    End Sub

    <Fact>
    Public Sub TransCustomerRowIsAddedReadChangedAndDeleted()
        Using conn = Open()
            Run(conn, "delete from TransCustomer where ID in (9001, 9002)")
            Dim c As New Sessions.SessionState()
            c.Label = "9001"
            Assert.True(DataAccess4.MySqlGateway.UpdateRecord(c, conn))
            Assert.Equal(9001L, DataAccess4.MySqlGateway.ReadRecord("ID=9001", conn).Revision)

            c.Label = "9002"
            Assert.True(DataAccess4.MySqlGateway.SaveRecord(c, "ID=9001", conn))
            Assert.Equal(0L, DataAccess4.MySqlGateway.ReadRecord("ID=9001", conn).Revision)
            Assert.True(DataAccess4.MySqlGateway.DeleteRecord("ID=9002", conn))
            Assert.False(DataAccess4.MySqlGateway.DeleteRecord("ID=9002", conn))
        End Using
    End Sub

    <Fact>
    Public Sub RouteRuleCountAndSettingLookup()
        Using conn = Open()
            Run(conn, "delete from TransOffice_Route_Rule where TransOfficeID=77")
            Run(conn, "insert into TransOffice_Route_Rule values (77, 1), (77, 2)")
            Dim values() As String = Nothing
            Assert.True(DataAccess4.MySqlGateway.FillStringRows(values, conn))
            Assert.Equal(1, values.Length)
            Assert.True(CLng(values(0)) >= 2)

            Run(conn, "delete from sys where CK_CY_DefaultValueChange='zz'")
            Assert.False(DataAccess4.MySqlGateway.RowExists("CK_CY_DefaultValueChange='zz'", conn))
            Run(conn, "insert into sys values ('zz')")
            Assert.True(DataAccess4.MySqlGateway.RowExists("CK_CY_DefaultValueChange='zz'", conn))
        End Using
    End Sub
End Class
