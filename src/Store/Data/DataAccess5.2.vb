Imports MySql.Data.MySqlClient
Imports App.State2

Namespace Store.Data
''' <summary>
''' The rate-table screen's rules (App.Forms2.MainForm): whether a rate with given keys exists,
''' insert, update keyed on the old keys, and delete. A rate is keyed on its six text fields, as
''' ReadEntry reads it. Each takes an open MySqlConnection and returns True when a row matched.
''' </summary>
Partial Friend Class DataAccess5

    ''' <summary>
    ''' The key parameters carry a k prefix so the update can bind new values (?Title) and old keys
    ''' (?kTitle) in one command without a name clash.
    ''' </summary>
    Private Const KeyMatch As String = "Title=?kTitle and Owner=?kOwner and Note=?kNote and Label=?kLabel and Source=?kSource and Description=?kDescription"

    ''' <summary>
    ''' Counts the rows matching all six keys; any count above zero means the rate exists.
    ''' </summary>
    Public Shared Function RunTsmRule(ByVal title As Object, ByVal owner As Object, ByVal note As Object, ByVal label As Object, ByVal source As Object, ByVal description As Object, ByVal conn As Object) As Boolean
        Dim cmd As New MySqlCommand("select count(*) from rate where " & KeyMatch, CType(conn, MySqlConnection))
        AddKeys(cmd, title, owner, note, label, source, description)
        Return CLng(cmd.ExecuteScalar()) > 0
    End Function

    ''' <summary>
    ''' Number is not in the column list, so its value is left to the table; exceptions from the
    ''' command are not caught here.
    ''' </summary>
    Public Shared Function RunTspRule(ByVal state As FormState, ByVal conn As Object) As Boolean
        Dim cmd As New MySqlCommand("insert into rate(Title,Owner,Rating,Note,Label,Source,Description,Weight,Width,Height) values (?Title,?Owner,?Rating,?Note,?Label,?Source,?Description,?Weight,?Width,?Height)", CType(conn, MySqlConnection))
        AddValues(cmd, state)
        Return cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>
    ''' The six key arguments pick the old row and state supplies its new values, so the key fields
    ''' themselves can be changed. Parameters bind by name, so adding values before keys is not an
    ''' order requirement.
    ''' </summary>
    Public Shared Function RunTsqRule(ByVal state As FormState, ByVal title As Object, ByVal owner As Object, ByVal note As Object, ByVal label As Object, ByVal source As Object, ByVal description As Object, ByVal conn As Object) As Boolean
        Dim cmd As New MySqlCommand("update rate set Title=?Title,Owner=?Owner,Rating=?Rating,Note=?Note,Label=?Label,Source=?Source,Description=?Description,Weight=?Weight,Width=?Width,Height=?Height where " & KeyMatch, CType(conn, MySqlConnection))
        AddValues(cmd, state)
        AddKeys(cmd, title, owner, note, label, source, description)
        Return cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>
    ''' Every row with these keys is deleted; the result is True when at least one row was removed.
    ''' </summary>
    Public Shared Function RunTsrRule(ByVal title As Object, ByVal owner As Object, ByVal note As Object, ByVal label As Object, ByVal source As Object, ByVal description As Object, ByVal conn As Object) As Boolean
        Dim cmd As New MySqlCommand("delete from rate where " & KeyMatch, CType(conn, MySqlConnection))
        AddKeys(cmd, title, owner, note, label, source, description)
        Return cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>
    ''' Shared by the check, update and delete so their ?k names always match KeyMatch; AddWithValue
    ''' takes each parameter's type from the runtime value.
    ''' </summary>
    Private Shared Sub AddKeys(ByVal cmd As MySqlCommand, ByVal title As Object, ByVal owner As Object, ByVal note As Object, ByVal label As Object, ByVal source As Object, ByVal description As Object)
        cmd.Parameters.AddWithValue("?kTitle", title)
        cmd.Parameters.AddWithValue("?kOwner", owner)
        cmd.Parameters.AddWithValue("?kNote", note)
        cmd.Parameters.AddWithValue("?kLabel", label)
        cmd.Parameters.AddWithValue("?kSource", source)
        cmd.Parameters.AddWithValue("?kDescription", description)
    End Sub

    ''' <summary>
    ''' Binds the ten columns named in the insert and update, leaving Number out; these names must
    ''' match the placeholders in both statements.
    ''' </summary>
    Private Shared Sub AddValues(ByVal cmd As MySqlCommand, ByVal state As FormState)
        cmd.Parameters.AddWithValue("?Title", state.Title)
        cmd.Parameters.AddWithValue("?Owner", state.Owner)
        cmd.Parameters.AddWithValue("?Rating", state.Rating)
        cmd.Parameters.AddWithValue("?Note", state.Note)
        cmd.Parameters.AddWithValue("?Label", state.Label)
        cmd.Parameters.AddWithValue("?Source", state.Source)
        cmd.Parameters.AddWithValue("?Description", state.Description)
        cmd.Parameters.AddWithValue("?Weight", state.Weight)
        cmd.Parameters.AddWithValue("?Width", state.Width)
        cmd.Parameters.AddWithValue("?Height", state.Height)
    End Sub
End Class
End Namespace
