' Holds one registration entry as six properties, each stored in a private backing field. Three
' shared label arrays are filled once by the shared constructor. ToSummary joins the six values,
' in the same order as the labels, into a "select" text with comma separators.
Namespace Licensing
Class LicenseRecord

    '第一个对象属性数组
    Public Shared LabelSetOne As String()
    '第二个对象属性数组
    Public Shared LabelSetTwo
    Public Shared LabelSetThree

    Shared Sub New()
        LabelSetOne = {"XuHao", "ZhuCeRiQi", "DaoQiRiQi", "ZhangHao", "MiMa", "YouXiang"}
        LabelSetTwo = {"SerialNumber", "RegisterDate", "ExpireDate", "ZhangHao", "Password", "YouXiang"}
        ' Has one entry per field in the same order: only the serial position holds "15", and the
        ' rest are empty.
        LabelSetThree = {"15", "", "", "", "", ""}
    End Sub

    Private _serialNumber As Long = 0
    Property SerialNumber() As Integer
        Get
            Return _serialNumber
        End Get
        Set(ByVal value As Integer)
            _serialNumber = value
        End Set
    End Property

    '注册日期
    Private _registerDate As Object = ""
    Property RegisterDate() As String
        Get
            Return _registerDate
        End Get
        Set(ByVal value As String)
            _registerDate = value
        End Set
    End Property

    '到期日期
    Private _expireDate As Object = ""
    Property ExpireDate() As String
        Get
            Return _expireDate
        End Get
        Set(ByVal value As String)
            _expireDate = value
        End Set
    End Property


    Private _zhangHao As Object = ""
    '帐号
    Property ZhangHao() As String
        Get
            Return _zhangHao
        End Get
        Set(ByVal value As String)
            _zhangHao = value
        End Set
    End Property

    Private _password As Object = ""
    '密码
    Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    Private _youXiang As Object = ""
    '邮箱 
    Property YouXiang() As String
        Get
            Return _youXiang
        End Get
        Set(ByVal value As String)
            _youXiang = value
        End Set
    End Property

    '将数据进行ToString转化的sql查询语句
    Public Function ToSummary() As String
        ' Values go in unquoted. With SerialNumber 3 and the other fields still empty, this
        ' returns "select 3, , , , , ".
        Return "select " + SerialNumber.ToString + ", " + CType(RegisterDate, String).ToString + ", " + CType(ExpireDate, String).ToString + ", " + CType(ZhangHao, String).ToString + ", " + CType(Password, String).ToString + ", " + CType(YouXiang, String).ToString + " "
    End Function

End Class
End Namespace
