Namespace fv
    Friend Class JobCatalog
        ''' <summary>
        ''' The job a connection is made for. ConnectionManager reads the value as its database
        ''' kind (1 SQL Server, 2 MySQL, 3 OleDb), and every job here runs on MySQL.
        ''' </summary>
        Public Enum JobMode
            MySql = 2
            Online = 2
            Register = 2
            UserLogin = 2
            Hardware = 2
            LocalModel = 2
            Lookup = 2
            Orders = 2
            Query = 2
            ThreeDaysWayBill = 2
            sqlunid = 2
        End Enum
    End Class
End Namespace
