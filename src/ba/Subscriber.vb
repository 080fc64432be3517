Namespace ba
''' <summary>
''' A subscriber row (a registered phone number). hhl gives the column names, hhm the property
''' that holds each column and hhn the type tag that SubscriberStore.DatabaseHelper turns into a
''' parameter type; index i of the three describes the same field.
''' </summary>
Friend Class Subscriber
    Public Shared hhl As String() = {"XuHao", "TianJiaRiQi", "ShouJiHao", "YanZhengMa", "ShiBieMa"}
    Public Shared hhm As String() = {"XuHao", "TianJiaRiQi", "ShouJiHao", "YanZhengMa", "ShiBieMa"}
    Public Shared hhn As String() = {Localization.StringTable.acbo(16588), Localization.StringTable.acbo(16580), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356), Localization.StringTable.acbo(15356)}

    Public Property XuHao As Integer = 0
    Public Property TianJiaRiQi As Date
    Public Property ShouJiHao As String = ""
    Public Property YanZhengMa As String = ""
    Public Property ShiBieMa As String = ""
End Class
End Namespace
