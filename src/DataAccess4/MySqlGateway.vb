Namespace DataAccess4
Class MySqlGateway
    ''' <summary>
    ''' Runs a count(*) over the three joined tables and stores each returned row's first column as
    ''' text in v_ValueArr. A count(*) with no GROUP BY yields one row, so the array normally ends
    ''' with one element holding the count. It returns True when the reader had rows. The connection
    ''' must already be open for ExecuteReader.
    ''' </summary>
    Public Shared Function FillStringRows(ByRef v_ValueArr() As String, ByVal conn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim vl_selectstring As String
        Dim vl_Command As MySql.Data.MySqlClient.MySqlCommand
        Dim vl_reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim vl_count As Long

        Dim vl_firstrow As Boolean

        vl_selectstring = "select count(*) from TransOffice_Route_Rule a left join Receipt_Merchants b on a.TransOfficeID = b.ID left join TransCustomer c on a.GColID = c.ID "
        vl_Command = New MySql.Data.MySqlClient.MySqlCommand(vl_selectstring, conn)

        vl_reader = vl_Command.ExecuteReader()
        ' Starting at -1 makes the first Read land at index 0; after two rows the array's upper
        ' bound would be 1.
        vl_count = -1
        ' When there are no rows, the False branch leaves the caller's array exactly as it was
        ' passed in.
        vl_firstrow = vl_reader.HasRows
        If vl_firstrow Then
            While vl_reader.Read
                vl_count = vl_count + 1
                ' ReDim Preserve keeps the earlier elements while growing the array by one for
                ' each row read.
                ReDim Preserve v_ValueArr(vl_count)
                v_ValueArr(vl_count) = CStr(vl_reader.GetValue(0))
            End While
            vl_reader.Close()

            FillStringRows = True
        Else
            vl_reader.Close()

            FillStringRows = False
        End If
    End Function
    ''' <summary>
    ''' Hands a fixed query and the table name "s" to FillDataTable, so the returned DataTable
    ''' carries that name.
    ''' </summary>
    Public Shared Function QueryDataTable(ByVal conn) As DataTable
        Dim vl_commond As String
        Dim vl_tablename As String

        vl_commond = "select `Get_Prize_ps` from Merchant Merchant"
        vl_tablename = "s"

        QueryDataTable = FillDataTable(vl_commond, vl_tablename, conn)
    End Function

    ''' <summary>
    ''' Builds an adapter around GetSql and fills a fresh DataSet under the name TnFilter. It then
    ''' fetches the table by that same name, so both CStr conversions must give the same string. If
    ''' conn is closed, Fill opens it and closes it again, whereas the reader-based methods here
    ''' need it open beforehand.
    ''' </summary>
    Public Shared Function FillDataTable(ByVal GetSql, ByVal TnFilter, ByVal conn) As DataTable
        '获取任何表的数据
        Dim DataAdapter As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim DataSet As DataSet
        Dim DataTable As DataTable
        Dim SqlString As String
        Dim SqlCommand As MySql.Data.MySqlClient.MySqlCommand

        DataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter
        DataSet = New DataSet
        DataTable = New DataTable
        SqlString = GetSql
        SqlCommand = New MySql.Data.MySqlClient.MySqlCommand(SqlString, conn)
        Try
            DataAdapter.SelectCommand = SqlCommand
            DataAdapter.Fill(DataSet, CStr(TnFilter))
            DataTable = DataSet.Tables(CStr(TnFilter))
            Return DataTable
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace, so callers see
            ' the provider's error unchanged.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Appends field_where verbatim as the WHERE clause and returns True if at least one row
    ''' matches; only the first row is read. The reader is closed on both branches, which frees the
    ''' connection for its next command.
    ''' </summary>
    Public Shared Function RowExists(ByVal field_where, ByVal conn) As Boolean
        Dim vl_selectstring As String
        Dim vl_Command As MySql.Data.MySqlClient.MySqlCommand
        Dim vl_reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim vl_firstrow As Boolean

        vl_selectstring = "select CK_CY_DefaultValueChange from sys where " & field_where & ""
        vl_Command = New MySql.Data.MySqlClient.MySqlCommand(vl_selectstring, conn)

        vl_reader = vl_Command.ExecuteReader()
        vl_firstrow = vl_reader.Read()

        If vl_firstrow Then
            vl_reader.Close()
            RowExists = True
        Else
            vl_reader.Close()
            RowExists = False
        End If
    End Function

    ''' <summary>
    ''' Returns a new SessionState filled from the first matching TransCustomer row, or left at its
    ''' defaults when no row matches. The columns are taken by position from select *: column 0
    ''' becomes Revision as a Long and column 1 becomes Label as a String. A DBNull in either column
    ''' makes CLng or CStr throw.
    ''' </summary>
    Public Shared Function ReadRecord(ByVal field_where, ByVal conn) As Sessions.SessionState
        Dim v_selectstring As String
        Dim v_Command As MySql.Data.MySqlClient.MySqlCommand
        Dim v_Reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim vl_firstrow As Boolean
        Dim result As New Sessions.SessionState

        v_selectstring = "select * from TransCustomer where " & field_where & ""
        v_Command = New MySql.Data.MySqlClient.MySqlCommand(v_selectstring, conn)

        v_Reader = v_Command.ExecuteReader()
        Try
            vl_firstrow = v_Reader.Read()
            If vl_firstrow Then
                result.Revision = CLng(v_Reader.GetValue(0))
                result.Label = CStr(v_Reader.GetValue(1))
                v_Reader.Close()
                ReadRecord = result
            Else
                v_Reader.Close()
                ReadRecord = result
            End If
        Finally
            ' The Finally block also closes the reader when a conversion throws partway through.
            v_Reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts a TransCustomer row whose ID is the Label of tablevalue. tablevalue must be a
    ''' SessionState, or CType throws InvalidCastException. The method returns True when the insert
    ''' reports at least one affected row.
    ''' </summary>
    Public Shared Function UpdateRecord(ByVal tablevalue, ByVal conn) As Boolean
        Dim vl_selectstring As String
        Dim vl_Command As MySql.Data.MySqlClient.MySqlCommand
        Dim vl_parameter() As MySql.Data.MySqlClient.MySqlParameter
        Dim vl_firstrow As Boolean

        vl_selectstring = "Insert into TransCustomer Set ID = @ID"

        vl_parameter = New MySql.Data.MySqlClient.MySqlParameter() {
           New MySql.Data.MySqlClient.MySqlParameter("@" & "ID", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        }

        vl_Command = New MySql.Data.MySqlClient.MySqlCommand(vl_selectstring, conn)
        vl_firstrow = (vl_parameter IsNot Nothing)
        If vl_firstrow Then
            vl_Command.Parameters.AddRange(vl_parameter)
        End If
        ' The value is set after AddRange. The command holds this same parameter object, so the
        ' Label is what gets sent when ExecuteNonQuery runs.
        vl_parameter(0).Value = CType(tablevalue, Sessions.SessionState).Label

        If (vl_Command.ExecuteNonQuery() > 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sets ID to tablevalue's Label on every TransCustomer row matched by the raw field_where
    ''' text. It returns False when the statement reports zero affected rows.
    ''' </summary>
    Public Shared Function SaveRecord(ByVal tablevalue, ByVal field_where, ByVal conn) As Boolean
        Dim vl_selectstring As String
        Dim vl_Command As MySql.Data.MySqlClient.MySqlCommand
        Dim vl_parameter() As MySql.Data.MySqlClient.MySqlParameter
        Dim vl_firstrow As Boolean

        vl_selectstring = "Update TransCustomer set ID = @ID where " & field_where & ""
        vl_parameter = New MySql.Data.MySqlClient.MySqlParameter() {
            New MySql.Data.MySqlClient.MySqlParameter("@" & "ID", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        }

        vl_Command = New MySql.Data.MySqlClient.MySqlCommand(vl_selectstring, conn)
        vl_firstrow = (vl_parameter IsNot Nothing)
        If vl_firstrow Then
            vl_Command.Parameters.AddRange(vl_parameter)
        End If
        vl_parameter(0).Value = CType(tablevalue, Sessions.SessionState).Label

        If (vl_Command.ExecuteNonQuery() > 0) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Deletes the rows matched by field_where. No match gives False rather than an exception.
    ''' </summary>
    Public Shared Function DeleteRecord(ByVal Field_where, ByVal conn) As Boolean
        Dim vl_selectstring As String
        Dim vl_Command As MySql.Data.MySqlClient.MySqlCommand

        vl_selectstring = "delete from TransCustomer where " & Field_where & ""
        vl_Command = New MySql.Data.MySqlClient.MySqlCommand(vl_selectstring, conn)

        If vl_Command.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
