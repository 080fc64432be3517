' Runs MySQL reads and writes against a caller-supplied connection, using SQL text fetched from
' the localization string table by index. Public methods build a MySqlCommand and route every
' execution, read and conversion through the small Friend wrappers below, which cast their Object
' arguments to the MySql and ADO.NET types. Each call opens its own reader and closes it before
' returning. The connection itself is never opened or closed here, so it must already be open. Key
' lookups splice an escaped string between two string-table fragments, while the write methods
' bind a SessionState's Tag to a single VarChar parameter.
Imports MySql.Data.MySqlClient

Namespace DataAccess3
    Partial Friend Class MySqlDataAccess

        ''' <summary>
        ''' Fills rsColumns with the first column of every returned row, converted to text, and
        ''' returns True. When the query yields no rows, it returns False and leaves rsColumns
        ''' untouched. The array is resized to exactly the row count, so a longer array passed in is
        ''' shrunk to fit.
        ''' </summary>
        Public Shared Function LoadStringColumn(ByRef rsColumns As String(), obj As Object) As Boolean
            Dim rowIndex As Long

            Dim command As MySqlCommand
            Dim dr As MySqlDataReader
            Dim sql = Localization.StringTable.acbo(48924)
            command = New MySqlCommand(sql, DirectCast(obj, MySqlConnection))
            dr = DirectCast(MySqlDataAccess.RunReader(command), MySqlDataReader)
            ' Starts at -1 so the first increment lands on index 0. For example, three rows
            ' produce indices 0, 1 and 2 and an array of length 3.
            rowIndex = -1
            Dim isHasRow As Boolean = MySqlDataAccess.ReaderHasRows(dr)

            ' Checking HasRows first lets the empty case close the reader and return before the
            ' Try block.
            If Not isHasRow Then
                MySqlDataAccess.CloseReader(dr)
                Return False
            End If

            Try
                Dim isMoveNext As Boolean = MySqlDataAccess.ReadNext(dr)
                While isMoveNext
                    rowIndex += 1
                    ' Grows the array by one element per row while keeping earlier values. If
                    ' rsColumns was Nothing, the array is created here on the first pass.
                    ReDim Preserve rsColumns(CInt(rowIndex))
                    rsColumns(CInt(rowIndex)) = DirectCast(MySqlDataAccess.ToText(MySqlDataAccess.GetColumnValue(dr, 0)), String)
                    isMoveNext = MySqlDataAccess.ReadNext(dr)
                End While
            Finally
                ' Closes the reader even if a read or conversion throws, so the connection can run
                ' its next command.
                MySqlDataAccess.CloseReader(dr)
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Loads the string-table query into a DataTable whose name comes from another string-table
        ''' entry, going through FillTable to FillDataTable.
        ''' </summary>
        Public Shared Function QueryTable(ByVal connection As Object) As DataTable
            Dim dt As DataTable = Nothing
            Dim sql As String = Localization.StringTable.acbo(48980)
            Dim tableName As String = Localization.StringTable.acbo(15628)
            dt = DirectCast(MySqlDataAccess.FillTable(sql, tableName, connection), DataTable)

            Return dt
        End Function

        ''' <summary>
        ''' Fills a new DataSet through an adapter and returns the table named tableName from it. If
        ''' anything throws, the empty DataTable created up front is returned instead of an
        ''' exception. If the DataSet holds no table with that name, the collection lookup returns
        ''' Nothing.
        ''' </summary>
        Public Shared Function FillDataTable(sql As Object, tableName As Object, connection As Object) As DataTable
            Dim dt As DataTable
            Dim sqlDataAdapter = New MySqlDataAdapter()
            Dim ds As New DataSet()
            dt = New DataTable()

            Dim sqlSelect = DirectCast(sql, String)
            Dim selectCommand = New MySqlCommand(sqlSelect, DirectCast(connection, MySqlConnection))

            Try
                MySqlDataAccess.SetSelectCommand(sqlDataAdapter, selectCommand)
                MySqlDataAccess.FillDataSet(sqlDataAdapter, ds, tableName)

                dt = DirectCast(MySqlDataAccess.GetTableByName(MySqlDataAccess.GetTables(ds), tableName), DataTable)
                Return dt
            Catch ex As Exception
                Return dt
            End Try
        End Function

        ''' <summary>
        ''' Returns True when the key lookup yields at least one row. The test is whether Read
        ''' advances, not HasRows.
        ''' </summary>
        Public Shared Function CheckRecordExists(obj As Object, connection As Object) As Boolean
            ' A Nothing key becomes an empty string before escaping. DirectCast throws
            ' InvalidCastException if obj is not a String.
            Dim sql = DirectCast(MySqlDataAccess.ConcatText(Localization.StringTable.acbo(49022), MySqlHelper.EscapeString(If(DirectCast(obj, String), "")), Localization.StringTable.acbo(11528)), String)
            Dim command As MySqlCommand
            Dim dr As MySqlDataReader
            command = New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            dr = DirectCast(MySqlDataAccess.RunReader(command), MySqlDataReader)

            Dim isHasRow As Boolean = MySqlDataAccess.ReadNext(dr)
            If isHasRow Then
                MySqlDataAccess.CloseReader(dr)
                Return True
            Else
                MySqlDataAccess.CloseReader(dr)
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns a new SessionState in every case. Only when a row matches are its Sequence and
        ''' Tag set, from columns 0 and 1 of the first row; on a miss, the object is returned as
        ''' constructed.
        ''' </summary>
        Public Shared Function ReadRecord(obj As Object, connection As Object) As App.State3.SessionState
            Dim dbItemMarkupRefer As New App.State3.SessionState()
            Dim command As MySqlCommand
            Dim dr As MySqlDataReader

            Dim sql = DirectCast(MySqlDataAccess.ConcatText(Localization.StringTable.acbo(49082), MySqlHelper.EscapeString(If(DirectCast(obj, String), "")), Localization.StringTable.acbo(11528)), String)

            command = New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            dr = DirectCast(MySqlDataAccess.RunReader(command), MySqlDataReader)
            Dim isHasRows As Boolean = MySqlDataAccess.ReadNext(dr)

            If isHasRows Then
                dbItemMarkupRefer.Sequence = MySqlDataAccess.ToLongValue(MySqlDataAccess.GetColumnValue(dr, 0))
                dbItemMarkupRefer.Tag = MySqlDataAccess.ToText(MySqlDataAccess.GetColumnValue(dr, 1))
                MySqlDataAccess.CloseReader(dr)
            Else
                MySqlDataAccess.CloseReader(dr)
            End If

            Return dbItemMarkupRefer
        End Function

        ''' <summary>
        ''' Binds the Tag of the SessionState passed as obj to the single VarChar parameter and runs
        ''' the string-table statement. Returns True when any row is affected.
        ''' </summary>
        Public Shared Function ExecuteUpdate(obj As Object, connection As Object) As Boolean
            Dim sql = Localization.StringTable.acbo(49148)

            Dim commandParameters As MySqlParameter() = New MySqlParameter() {
                New MySqlParameter(Localization.StringTable.acbo(46294), MySqlDbType.VarChar)}

            Dim command As New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            If commandParameters IsNot Nothing Then
                MySqlDataAccess.AddParameters(MySqlDataAccess.GetParameters(command), commandParameters)
            End If
            ' commandParameters(0) is the same object already added to the command, so setting its
            ' value here still reaches the executed statement.
            MySqlDataAccess.SetParameterValue(commandParameters(0), DirectCast(obj, App.State3.SessionState).Tag)
            Dim ra = MySqlDataAccess.RunNonQuery(command)

            Return ra > 0
        End Function

        ''' <summary>
        ''' Works like ExecuteUpdate, except the statement also embeds the escaped key from obj, and
        ''' the bound value comes from itemmarkup's Tag. obj must be a String and itemmarkup a
        ''' SessionState.
        ''' </summary>
        Public Shared Function SaveRecord(itemmarkup As Object, obj As Object, connection As Object) As Boolean
            Dim sql As String = DirectCast(MySqlDataAccess.ConcatText(Localization.StringTable.acbo(49212), MySqlHelper.EscapeString(If(DirectCast(obj, String), "")), Localization.StringTable.acbo(11528)), String)
            Dim commandParameters As MySqlParameter() = New MySqlParameter() {
                New MySqlParameter(Localization.StringTable.acbo(46294), MySqlDbType.VarChar)}

            Dim command As New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            If commandParameters IsNot Nothing Then
                MySqlDataAccess.AddParameters(MySqlDataAccess.GetParameters(command), commandParameters)
            End If
            MySqlDataAccess.SetParameterValue(commandParameters(0), DirectCast(itemmarkup, App.State3.SessionState).Tag)
            Dim ra = MySqlDataAccess.RunNonQuery(command)
            If ra > 0 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Runs the key-spliced statement as a non-query and returns True only when at least one
        ''' row is affected.
        ''' </summary>
        Public Shared Function RemoveRecord(obj As Object, connection As Object) As Boolean
            Dim sql = DirectCast(MySqlDataAccess.ConcatText(Localization.StringTable.acbo(49284), MySqlHelper.EscapeString(If(DirectCast(obj, String), "")), Localization.StringTable.acbo(11528)), String)

            Dim command = New MySqlCommand(sql, DirectCast(connection, MySqlConnection))
            Dim ra = MySqlDataAccess.RunNonQuery(command)
            If ra > 0 Then
                Return True
            End If
            Return False
        End Function

        Friend Shared Sub InitializeRuntime()
            Runtime2.Bootstrapper.acdy()
        End Sub

        ''' <summary>
        ''' Each wrapper below casts its Object argument to the concrete type and makes one library
        ''' call, so a wrong argument type surfaces as InvalidCastException.
        ''' </summary>
        Friend Shared Function RunReader(command As Object) As Object
            Return DirectCast(command, MySqlCommand).ExecuteReader()
        End Function

        Friend Shared Function ReaderHasRows(dr As Object) As Boolean
            Return DirectCast(dr, MySqlDataReader).HasRows
        End Function

        Friend Shared Function GetColumnValue(dr As Object, column As Int32) As Object
            Return DirectCast(dr, MySqlDataReader).GetValue(column)
        End Function

        Friend Shared Function ToText(obj As Object) As Object
            Return CStr(obj)
        End Function

        Friend Shared Function ReadNext(dr As Object) As Boolean
            Return DirectCast(dr, MySqlDataReader).Read()
        End Function

        Friend Shared Sub CloseReader(dr As Object)
            DirectCast(dr, MySqlDataReader).Close()
        End Sub

        Friend Shared Function FillTable(sql As Object, tableName As Object, connection As Object) As Object
            Return MySqlDataAccess.FillDataTable(sql, tableName, connection)
        End Function

        Friend Shared Sub SetSelectCommand(adapter As Object, command As Object)
            DirectCast(adapter, MySqlDataAdapter).SelectCommand = DirectCast(command, MySqlCommand)
        End Sub

        ''' <summary>
        ''' Returns the number of rows the adapter added to the named table.
        ''' </summary>
        Friend Shared Function FillDataSet(adapter As Object, target As Object, tableName As Object) As Int32
            Return DirectCast(adapter, System.Data.Common.DbDataAdapter).Fill(DirectCast(target, DataSet), DirectCast(tableName, String))
        End Function

        Friend Shared Function GetTables(source As Object) As Object
            Return DirectCast(source, DataSet).Tables
        End Function

        ''' <summary>
        ''' Item by name returns Nothing when the collection has no table of that name.
        ''' </summary>
        Friend Shared Function GetTableByName(tables As Object, tableName As Object) As Object
            Return DirectCast(tables, DataTableCollection).Item(DirectCast(tableName, String))
        End Function

        ''' <summary>
        ''' String.Concat treats Nothing parts as empty strings, so a missing fragment does not
        ''' throw here.
        ''' </summary>
        Friend Shared Function ConcatText(first As Object, middle As Object, last As Object) As Object
            Return String.Concat(DirectCast(first, String), DirectCast(middle, String), DirectCast(last, String))
        End Function

        Friend Shared Function ToLongValue(obj As Object) As Long
            Return CLng(obj)
        End Function

        Friend Shared Function GetParameters(command As Object) As Object
            Return DirectCast(command, MySqlCommand).Parameters
        End Function

        ''' <summary>
        ''' AddRange takes the array as a whole, so the parameters keep their array order on the
        ''' command.
        ''' </summary>
        Friend Shared Sub AddParameters(original As Object, value As Object)
            DirectCast(original, MySqlParameterCollection).AddRange(DirectCast(value, Array))
        End Sub

        Friend Shared Sub SetParameterValue(parameter As Object, value As Object)
            DirectCast(parameter, MySqlParameter).Value = value
        End Sub

        Friend Shared Function RunNonQuery(command As Object) As Int32
            Return DirectCast(command, MySqlCommand).ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' Runs the shared runtime bootstrap before the per-instance initialization of Me.
        ''' </summary>
        Public Sub New()
            MySqlDataAccess.InitializeRuntime()
            MySqlDataAccess.InitializeInstance(Me)
        End Sub

    End Class
End Namespace
