' Holds an Id and four untyped values for SqlDataGateway, defaulting to zero and empty strings.
Namespace App.Records
Class ConfigRecord
    Public Id As Long
    Public FirstValue
    Public SecondValue
    Public ThirdValue
    Public FourthValue

    Sub New()
        Id = 0
        FirstValue = ""
        SecondValue = ""
        ThirdValue = ""
        FourthValue = ""
    End Sub
End Class
End Namespace
