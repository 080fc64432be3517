' Holds one account row's key values and builds a MySQL WHERE clause matching that row, passing
' each text field through ToText before quoting it. The shared label arrays are read from the
' localization string table.
Imports MySql.Data.MySqlClient

Namespace App.Profiles
Friend Class AccountProfile
    Public Shared HeaderLabels As Object = New String() {Localization.StringTable.acbo(15146), Localization.StringTable.acbo(14502), Localization.StringTable.acbo(15154), Localization.StringTable.acbo(15168), Localization.StringTable.acbo(15180), Localization.StringTable.acbo(15196)}
    Public Shared FooterLabels As Object = New String() {Localization.StringTable.acbo(15210), Localization.StringTable.acbo(15224), Localization.StringTable.acbo(15244), Localization.StringTable.acbo(15278), Localization.StringTable.acbo(15304), Localization.StringTable.acbo(15330)}
    ''' <summary>
    ''' Each label array has six entries, and the last five titles reuse one table entry.
    ''' </summary>
    Public Shared TitleLabels As Object = New String() {Localization.StringTable.acbo(15348), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356)}

    Public Property SerialNumber As Integer
    Public Property ZhangHao As String = ""
    Public Property DianNaoShiBieMa As String = ""
    Public Property DianNaoRiQi As String = ""
    Public Property AppId As String = ""
    Public Property AppDate As String = ""

    Public Function BuildSummary() As String
        ' SerialNumber goes in unquoted and the five strings inside single quotes. With
        ' SerialNumber 3 and all strings empty, the result begins " where 序号=3 and 账号=''".
        Return " where 序号=" & SerialNumber.ToString() & " and 账号='" & CStr(ToText(ZhangHao)) & "' and 电脑识别码='" & CStr(ToText(DianNaoShiBieMa)) & "' and 电脑日期='" & CStr(ToText(DianNaoRiQi)) & "' and APP识别码='" & CStr(ToText(AppId)) & "' and APP日期='" & CStr(ToText(AppDate)) & "'"
    End Function

    Friend Shared Function ToText(value As Object) As Object
        ' Converts the value to String first. MySqlHelper.EscapeString then escapes quotes and
        ' other special characters, so a quote inside a value does not end the SQL literal.
        Return MySqlHelper.EscapeString(CStr(value).ToString())
    End Function

End Class

End Namespace
