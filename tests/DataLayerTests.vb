Imports MySql.Data.MySqlClient
Imports Database

' The data classes whose SQL is written out in the source, run against the test database
' (connection string in APP_TEST_DB, schema from db/schema.sql). Each test opens its own
' connection and works on rows of its own, so tests of other areas can share the tables.
Public Class DataLayerTests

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

            Assert.Equal("Get_Prize_ps", DataAccess4.MySqlGateway.QueryDataTable(conn).Columns(0).ColumnName)
            ' A failed query is not passed off as an empty table.
            Assert.Throws(Of MySqlException)(Function() DataAccess4.MySqlGateway.FillDataTable("select * from no_such_table", "s", conn))
        End Using
    End Sub
End Class
