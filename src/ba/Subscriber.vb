Namespace ba
''' <summary>
''' A subscriber row (a registered phone number). ColumnNames gives the column names, PropertyNames the property
''' that holds each column and ColumnTypes the type tag that SubscriberStore.DatabaseHelper turns into a
''' parameter type; index i of the three describes the same field.
''' </summary>
Friend Class Subscriber
    Public Shared ColumnNames As String() = {"XuHao", "TianJiaRiQi", "ShouJiHao", "YanZhengMa", "ShiBieMa"}
    Public Shared PropertyNames As String() = {"XuHao", "TianJiaRiQi", "ShouJiHao", "YanZhengMa", "ShiBieMa"}
    Public Shared ColumnTypes As String() = {Localization.StringTable.acbo(16588), Localization.StringTable.acbo(16580), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356)}

    Public Property XuHao As Integer = 0
    Public Property TianJiaRiQi As Date
    Public Property ShouJiHao As String = ""
    Public Property YanZhengMa As String = ""
    Public Property ShiBieMa As String = ""
End Class
End Namespace
