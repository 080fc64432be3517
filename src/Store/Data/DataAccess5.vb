Imports MySql.Data.MySqlClient
Imports App.State2

Namespace Store.Data
''' <summary>
''' The rate table (db/schema.sql: rate), whose columns are App.State2.FormState's fields: the
''' rate-table screen lists it by page, a row is read back by its six text keys, and the screens'
''' price lookups find a rate by the condition they build. Every method takes an open
''' MySqlConnection and leaves opening and closing it to the caller.
''' </summary>
Partial Friend Class DataAccess5

    Private Const Columns As String = "Number,Title,Owner,Rating,Note,Label,Source,Description,Weight,Width,Height"
    ' The table's alias is written out, so a condition that does not start with its keyword (where)
    ' is no valid SQL rather than an alias that picks every row.
    Private Const FromRate As String = " from rate as rate "

    ''' <summary>
    ''' One page of the rate table. The filter is a condition tail ("where ...", or "" for every
    ''' row). On return rowCount holds the matching rows, pageCount the pages of pageSize rows, and
    ''' page is kept within 1 and pageCount. A failed query gives an empty table and zero counts.
    ''' </summary>
    Public Shared Function GetPage(ByRef page As Integer, ByRef pageSize As Integer, ByRef pageCount As Integer, ByRef rowCount As Integer, ByVal filter As Object, ByVal conn As Object) As DataTable
        Dim table As New DataTable("rate")
        rowCount = 0
        pageCount = 0
        Try
            rowCount = CInt(New MySqlCommand("select count(*)" & FromRate & filter, CType(conn, MySqlConnection)).ExecuteScalar())
            If pageSize < 1 Then pageSize = 1
            pageCount = CInt(Math.Ceiling(rowCount / pageSize))
            If page > pageCount Then page = pageCount
            If page < 1 Then page = 1
            Dim cmd As New MySqlCommand("select " & Columns & FromRate & filter & " order by Number limit ?start,?size", CType(conn, MySqlConnection))
            cmd.Parameters.AddWithValue("?start", (page - 1) * pageSize)
            cmd.Parameters.AddWithValue("?size", pageSize)
            Dim adapter As New MySqlDataAdapter(cmd)
            adapter.Fill(table)
        Catch ex As Exception
        End Try
        Return table
    End Function

    ''' <summary>
    ''' The row with these six keys, or an empty FormState when there is none.
    ''' </summary>
    Public Shared Function ReadEntry(ByVal title As Object, ByVal owner As Object, ByVal note As Object, ByVal label As Object, ByVal source As Object, ByVal description As Object, ByVal conn As Object) As FormState
        Dim cmd As New MySqlCommand("select " & Columns & " from rate where Title=?Title and Owner=?Owner and Note=?Note and Label=?Label and Source=?Source and Description=?Description limit 1", CType(conn, MySqlConnection))
        cmd.Parameters.AddWithValue("?Title", title)
        cmd.Parameters.AddWithValue("?Owner", owner)
        cmd.Parameters.AddWithValue("?Note", note)
        cmd.Parameters.AddWithValue("?Label", label)
        cmd.Parameters.AddWithValue("?Source", source)
        cmd.Parameters.AddWithValue("?Description", description)
        Return ReadState(cmd)
    End Function

    ''' <summary>
    ''' The first rate (by Number) that the condition tail picks, "" for the first of all. The
    ''' screens build the condition from their inputs (escaped where they escape them); a condition
    ''' that is no valid SQL, or matches nothing, gives an empty FormState, which the screens read
    ''' as no match.
    ''' </summary>
    Public Shared Function FindEntry(ByVal condition As Object, ByVal conn As Object) As FormState
        Try
            Return ReadState(New MySqlCommand("select " & Columns & FromRate & condition & " order by Number limit 1", CType(conn, MySqlConnection)))
        Catch ex As Exception
            Return New FormState()
        End Try
    End Function

    Private Shared Function ReadState(ByVal cmd As MySqlCommand) As FormState
        Dim state As New FormState()
        Using reader As MySqlDataReader = cmd.ExecuteReader()
            If reader.Read() Then
                state.Number = CLng(reader("Number"))
                state.Title = CStr(reader("Title"))
                state.Owner = CStr(reader("Owner"))
                state.Rating = CDbl(reader("Rating"))
                state.Note = CStr(reader("Note"))
                state.Label = CStr(reader("Label"))
                state.Source = CStr(reader("Source"))
                state.Description = CStr(reader("Description"))
                state.Weight = CDbl(reader("Weight"))
                state.Width = CDbl(reader("Width"))
                state.Height = CDbl(reader("Height"))
            End If
        End Using
        Return state
    End Function
End Class
End Namespace
