' Plain holder for eleven public form values.
Namespace App.State2
Class FormState
    Public Number As Long
    Public Title As Object
    Public Owner As Object
    Public Rating As Double
    Public Note As Object
    Public Label As Object
    Public Source As Object
    Public Description As Object
    Public Weight As Double
    Public Width As Double
    Public Height As Double

    ''' <summary>
    ''' Object fields start as empty strings and numeric fields start at zero, so no field is
    ''' Nothing after construction.
    ''' </summary>
    Public Sub New()
        Number = 0
        Title = ""
        Owner = ""
        Rating = 0.0
        Note = ""
        Label = ""
        Source = ""
        Description = ""
        Weight = 0.0
        Width = 0.0
        Height = 0.0
    End Sub
End Class
End Namespace
