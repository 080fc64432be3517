' Static MySQL helpers that read, list, insert, update and delete rows for LicenseRecord data.
' Each method builds a MySqlCommand on a connection, taken either from the application's
' connection manager or from a caller-supplied object cast to MySqlConnection. It then reads the
' first row, fills a DataTable through FillTable, or reports whether ExecuteNonQuery affected at
' least one row. The generic methods build column lists and parameters from
' LicenseRecord.LabelSetOne, LabelSetTwo and LabelSetThree, which must agree index by index. No
' method here opens or closes a connection; key values spliced into SQL text go through EscapeKey
' first.
Imports MySql.Data.MySqlClient
Imports Licensing

Namespace AccountData
Friend Class AccountDataAccess

    ''' <summary>
    ''' Both arguments must be DateTimePicker controls, or CType throws InvalidCastException. Their
    ''' values are formatted with "{DATE_FORMAT}", joined by "~" and wrapped in brackets. That text
    ''' is the whole query passed to FillTable on the manager's connection.
    ''' </summary>
    Public Shared Function GetRecordsBetween(ByVal b As Object, ByVal e As Object) As DataTable
        Dim myconn As MySqlConnection
        Dim sql As String
        sql = "[" & Format(CType(b, DateTimePicker).Value, "{DATE_FORMAT}") & "~" & Format(CType(e, DateTimePicker).Value, "{DATE_FORMAT}") & "]"
        myconn = aj.AppContext.ConnectionManager.GetMySqlConnection()
        Return FillTable(sql, "tableName", myconn)
    End Function

    ''' <summary>
    ''' Any exception during Fill is passed on to the caller, so a failed query is not returned
    ''' as an empty DataTable.
    ''' </summary>
    Public Shared Function FillTable(ByVal sql As Object, ByVal title As Object, ByVal conn As Object) As DataTable
        ' mtable starts as an empty table but is replaced by the table Fill creates. Fill names
        ' its first result table after the title argument, so looking it up by the same title
        ' finds it.
        Dim mDataAdapter = New MySqlDataAdapter
        Dim mDatase = New DataSet
        Dim mtable As New DataTable
        Dim mCommand As New MySqlCommand(CStr(sql), CType(conn, MySqlConnection))
        Try
            mDataAdapter.SelectCommand = mCommand
            mDataAdapter.Fill(mDatase, CStr(title))
            mtable = mDatase.Tables(CStr(title))
        Catch ex As Exception
            ' A bare Throw rethrows the same exception and keeps its original stack trace.
            Throw
        End Try
        Return mtable
    End Function

    ''' <summary>
    ''' Returns True as soon as one matching row exists; only the first row is read. The reader is
    ''' closed on both branches because a MySqlConnection allows only one open reader at a time.
    ''' </summary>
    Public Shared Function HasRecord(ByVal dsn As Object) As Boolean
        Dim conn As MySqlConnection
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim r0 As MySqlDataReader
        conn = aj.AppContext.ConnectionManager.GetMySqlConnection()
        sql = "select * from test where dsn=?dsn"
        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("?dsn", dsn)
        r0 = cmd.ExecuteReader
        If (r0.Read) Then
            r0.Close()
            Return True
        Else
            r0.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' When no row matches, the freshly constructed record m0 is returned, so callers get a record
    ''' rather than Nothing.
    ''' </summary>
    Public Shared Function LoadAccount(ByVal id As Object) As LicenseRecord
        Dim m0 As New LicenseRecord
        Dim m1 As LicenseRecord
        Dim conn As MySqlConnection
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim r0 As MySqlDataReader
        conn = aj.AppContext.ConnectionManager.GetMySqlConnection()
        sql = "select * from yuer where id=?id"
        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("?id", id)
        r0 = cmd.ExecuteReader
        If (r0.Read) Then
            m1 = m0
            ' Columns are read by position 0 to 5, so the table's column order must match these
            ' assignments. A NULL in any of them makes the CInt or CStr conversion throw.
            m1.SerialNumber = CInt(r0.GetValue(0))
            m1.RegisterDate = CStr(r0.GetValue(1))
            m1.ExpireDate = CStr(r0.GetValue(2))
            m1.ZhangHao = CStr(r0.GetValue(3))
            m1.Password = CStr(r0.GetValue(4))
            m1.YouXiang = CStr(r0.GetValue(5))

            r0.Close()
            Return m1
        Else
            r0.Close()
            Return m0
        End If
    End Function

    ''' <summary>
    ''' The parameter objects are added to the command before their values are set. This works
    ''' because the command's collection holds the same objects that args refers to.
    ''' </summary>
    Public Shared Function InsertAccount(ByVal model As Object) As Boolean
        Dim sql As String
        Dim args(4) As MySqlParameter
        Dim myConnection As MySqlConnection
        Dim command As MySqlCommand
        sql = "insert into yuer(id,name,beizhu) values(null,?ming,?bei)"
        args(0) = New MySqlParameter("?id", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(1) = New MySqlParameter("?ming", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(2) = New MySqlParameter("?zhang", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(3) = New MySqlParameter("?bei", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(4) = New MySqlParameter("?name", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        myConnection = aj.AppContext.ConnectionManager.GetMySqlConnection()
        command = New MySqlCommand(sql, myConnection)
        If args IsNot Nothing Then
            command.Parameters.AddRange(args)
        End If
        args(0).Value = CType(model, LicenseRecord).SerialNumber
        args(1).Value = CType(model, LicenseRecord).RegisterDate
        args(2).Value = CType(model, LicenseRecord).ExpireDate
        args(3).Value = CType(model, LicenseRecord).ZhangHao
        args(4).Value = CType(model, LicenseRecord).Password

        args(5).Value = CType(model, LicenseRecord).YouXiang
        ' True only when the insert reports at least one affected row.
        If command.ExecuteNonQuery() > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Follows the same create, add, then assign-values pattern as InsertAccount, but on a command
    ''' built inline from the manager's connection.
    ''' </summary>
    Public Shared Function UpdateAccount(ByVal model As Object) As Boolean
        Dim sql As String = "change model set gsmKaiTingMingCheng=?name,bumen=?ben,zhangHu=?zhang,gsmMingCheng=?ming,bianHao=?hao,fsbsSuoZaidi=?di,gsm=?gsmm,shenFen=?fen,cheNeng=?neng,zhengJian=?zheng,gudingguahao=?gua,yijiaHaoMa=?yi,phoneNumber=?ph,Beizhu=?bei where id=?id"
        Dim args(4) As MySqlParameter
        args(0) = New MySqlParameter("?id", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(1) = New MySqlParameter("?ming", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(2) = New MySqlParameter("?zhang", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(3) = New MySqlParameter("?bei", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        args(4) = New MySqlParameter("?name", MySql.Data.MySqlClient.MySqlDbType.VarChar)
        Dim cmd As MySqlCommand
        cmd = New MySqlCommand(sql, aj.AppContext.ConnectionManager.GetMySqlConnection())
        If args IsNot Nothing Then
            cmd.Parameters.AddRange(args)
        End If
        args(0).Value = CType(model, LicenseRecord).SerialNumber
        args(1).Value = CType(model, LicenseRecord).RegisterDate
        args(2).Value = CType(model, LicenseRecord).ExpireDate
        args(3).Value = CType(model, LicenseRecord).ZhangHao
        args(4).Value = CType(model, LicenseRecord).Password

        args(5).Value = CType(model, LicenseRecord).YouXiang
        If cmd.ExecuteNonQuery() > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A missing id is not an error: zero affected rows simply yields False.
    ''' </summary>
    Public Shared Function DeleteRecord(ByVal id As Object) As Boolean
        Dim sql As String
        Dim cmd As MySqlCommand
        sql = "delete from jilu where id=?id"
        cmd = New MySqlCommand(sql, aj.AppContext.ConnectionManager.GetMySqlConnection())
        cmd.Parameters.AddWithValue("?id", id)
        If cmd.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The column list starts at index 1, so LabelSetOne(0) is left out. With four entries, n = 3
    ''' and cols becomes entry 1, "{SEPARATOR}", entry 2, "{SEPARATOR}", entry 3. The separator goes
    ''' only between names, and with a single entry cols stays empty.
    ''' </summary>
    Public Shared Function SearchAccounts(ByVal b As Object, ByVal e As Object, ByVal conn As Object) As DataTable
        Dim tableName As String = ""
        Dim sql As String = ""
        Dim cols As String = ""
        Dim n As Integer = LicenseRecord.LabelSetOne.Length - 1
        For i As Integer = 1 To n
            If i <> n Then
                cols = cols & LicenseRecord.LabelSetOne(i) & "{SEPARATOR}"
            Else
                cols = cols & LicenseRecord.LabelSetOne(i)
            End If
        Next
        ' The date range is formatted as in GetRecordsBetween, but the query runs on the
        ' connection the caller passes rather than the manager's.
        sql = "{SELECT_PREFIX}" & cols & "{DATE_RANGE_PREFIX}" & Format(CType(b, DateTimePicker).Value, "{DATE_FORMAT}") & "~" & Format(CType(e, DateTimePicker).Value, "{DATE_FORMAT}") & "]"
        tableName = "tableName"
        Return FillTable(sql, tableName, conn)
    End Function

    ''' <summary>
    ''' Same first-row existence check as HasRecord, but on the caller's connection; the reader is
    ''' closed before returning on either branch.
    ''' </summary>
    Public Shared Function IsRecordPresent(ByVal name As Object, ByVal conn As Object) As Boolean
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        sql = "select * from users where name = ?name"
        cmd = New MySqlCommand(sql, CType(conn, MySqlConnection))
        cmd.Parameters.AddWithValue("?name", name)
        reader = cmd.ExecuteReader
        If reader.Read Then
            reader.Close()
            Return True
        Else
            reader.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Unlike the insert and update builders, this loop starts at 0, so LabelSetOne(0) is selected
    ''' as well.
    ''' </summary>
    Public Shared Function ReadAccountWhere(ByVal keyValue As Object, ByVal dsn As Object) As LicenseRecord
        Dim mods As New LicenseRecord
        Dim m As Type = GetType(LicenseRecord)
        Dim cols As String = ""
        Dim n As Integer = LicenseRecord.LabelSetOne.Length - 1
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader
        For i As Integer = 0 To n
            If i <> n Then
                cols = cols & LicenseRecord.LabelSetOne(i) & "{SEPARATOR}"
            Else
                cols = cols & LicenseRecord.LabelSetOne(i)
            End If
        Next
        ' The escaped key is placed after "{WHERE_PREFIX}" and closed with a single quote.
        ' Escaping keeps quotes in the key from ending that literal early.
        sql = "{SELECT_PREFIX}" & cols & "{WHERE_PREFIX}" & EscapeKey(keyValue) & "'"
        cmd = New MySqlCommand(sql, CType(dsn, MySqlConnection))
        reader = cmd.ExecuteReader
        If reader.Read Then
            For k As Integer = 0 To n
                ' Column k is written into the property named LabelSetTwo(k) by reflection. Each
                ' name must be a public property of LicenseRecord whose type accepts the raw
                ' reader value, including DBNull, or GetProperty returns Nothing or SetValue
                ' throws.
                m.GetProperty(LicenseRecord.LabelSetTwo(k)).SetValue(mods, reader.GetValue(k), Nothing)
            Next
            reader.Close()
            Return mods
        Else
            reader.Close()
            ' No matching row returns the empty record, not Nothing.
            Return mods
        End If
    End Function

    ''' <summary>
    ''' Builds the column list and the parameter list from LabelSetOne entries 1 to n, skipping
    ''' entry 0 in both. Each value becomes "{PARAM_PREFIX}" plus the column name, matching the
    ''' parameter names created below.
    ''' </summary>
    Public Shared Function FillInsertParameters(ByVal model As Object, ByVal dsn As Object) As Boolean
        Dim cols As String = ""
        Dim vals As String = ""
        Dim n As Integer = LicenseRecord.LabelSetOne.Length - 1
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim m As Type
        For i As Integer = 1 To n
            If i <> n Then
                cols = cols & LicenseRecord.LabelSetOne(i) & "{SEPARATOR}"
                vals = vals & "{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(i) & "{SEPARATOR}"
            Else
                cols = cols & LicenseRecord.LabelSetOne(i)
                vals = vals & "{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(i)
            End If
        Next
        sql = "{INSERT_PREFIX}" & cols & "{VALUES_PREFIX}" & vals & "{INSERT_SUFFIX}"
        ' args has n slots because entry k is stored at k - 1. For example, with n = 3, entries 1
        ' to 3 go to args(0) to args(2).
        Dim args(n - 1) As MySqlParameter
        For k As Integer = 1 To n
            ' LabelSetThree(k) selects the MySqlDbType. A type string matching none of the five
            ' branches leaves args(k - 1) as Nothing, which then fails when its Value is set.
            If LicenseRecord.LabelSetThree(k) = "{DATETIME_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.DateTime)
            ElseIf LicenseRecord.LabelSetThree(k) = "{STRING_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.VarChar)
            ElseIf LicenseRecord.LabelSetThree(k) = "{INTEGER_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.Int32)
            ElseIf LicenseRecord.LabelSetThree(k) = "{DECIMAL_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.Decimal)
            ElseIf LicenseRecord.LabelSetThree(k) = "{BLOB_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.MediumBlob)
            End If
        Next
        cmd = New MySqlCommand(sql, CType(dsn, MySqlConnection))
        If args IsNot Nothing Then
            cmd.Parameters.AddRange(args)
        End If
        m = GetType(LicenseRecord)
        For j As Integer = 1 To n
            ' The value comes by reflection from the model property named LabelSetTwo(j). That
            ' property must line up with column LabelSetOne(j) and type LabelSetThree(j).
            args(j - 1).Value = m.GetProperty(LicenseRecord.LabelSetTwo(j)).GetValue(model, Nothing)
        Next
        If cmd.ExecuteNonQuery() > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds a SET list from entries 1 to n, each written as the column name, "{ASSIGN}", and the
    ''' name again. The escaped key closes the WHERE text after "{UPDATE_WHERE}".
    ''' </summary>
    Public Shared Function FillUpdateParameters(ByVal model As Object, ByVal keyValue As Object, ByVal dsn As Object) As Boolean
        Dim cols As String = ""
        Dim n As Integer = LicenseRecord.LabelSetOne.Length - 1
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim m As Type
        For i As Integer = 1 To n
            If i <> n Then
                cols = cols & LicenseRecord.LabelSetOne(i) & "{ASSIGN}" & LicenseRecord.LabelSetOne(i) & "{SEPARATOR}"
            Else
                cols = cols & LicenseRecord.LabelSetOne(i) & "{ASSIGN}" & LicenseRecord.LabelSetOne(i)
            End If
        Next
        sql = "{UPDATE_PREFIX}" & cols & "{UPDATE_WHERE}" & EscapeKey(keyValue) & "'"
        ' Parameters are typed and valued exactly as in FillInsertParameters, with entry k stored
        ' at args(k - 1).
        Dim args(n - 1) As MySqlParameter
        For k As Integer = 1 To n
            If LicenseRecord.LabelSetThree(k) = "{DATETIME_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.DateTime)
            ElseIf LicenseRecord.LabelSetThree(k) = "{STRING_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.VarChar)
            ElseIf LicenseRecord.LabelSetThree(k) = "{INTEGER_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.Int32)
            ElseIf LicenseRecord.LabelSetThree(k) = "{DECIMAL_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.Decimal)
            ElseIf LicenseRecord.LabelSetThree(k) = "{BLOB_TYPE}" Then
                args(k - 1) = New MySqlParameter("{PARAM_PREFIX}" & LicenseRecord.LabelSetOne(k), MySqlDbType.MediumBlob)
            End If
        Next
        cmd = New MySqlCommand(sql, CType(dsn, MySqlConnection))
        If args IsNot Nothing Then
            cmd.Parameters.AddRange(args)
        End If
        m = GetType(LicenseRecord)
        For j As Integer = 1 To n
            args(j - 1).Value = m.GetProperty(LicenseRecord.LabelSetTwo(j)).GetValue(model, Nothing)
        Next
        ' True when the update touched at least one row; a key matching nothing yields False.
        If cmd.ExecuteNonQuery() > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The whole statement is "{COMMAND_PREFIX}", then the escaped key, then a closing quote.
    ''' Success means at least one affected row.
    ''' </summary>
    Public Shared Function ExecuteCommandSucceeded(ByVal keyValue As Object, ByVal dsn As Object) As Boolean
        Dim sql As String
        Dim cmd As MySqlCommand
        sql = "{COMMAND_PREFIX}" & EscapeKey(keyValue) & "'"
        cmd = New MySqlCommand(sql, CType(dsn, MySqlConnection))
        If cmd.ExecuteNonQuery() > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string. MySqlHelper.EscapeString then escapes
    ''' quote and backslash characters so the value stays inside the single-quoted literal the
    ''' callers close.
    ''' </summary>
    Private Shared Function EscapeKey(ByVal keyValue As Object) As String
        Return MySqlHelper.EscapeString(Convert.ToString(keyValue))
    End Function

End Class
End Namespace
