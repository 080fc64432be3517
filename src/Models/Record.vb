' Holds one list entry: an arbitrary value, whose text ToString returns, and an image used as its
' thumbnail.
Namespace Models
<Serializable()> _
Class Record
    Public Sub New()
        Value = String.Empty
        ' Constructors given no image store a 1×1 bitmap, so GetThumbnail has an image to return
        ' for drawing.
        backMap = New Bitmap(1, 1)
    End Sub
    Public Sub New(ByVal v As Object)
        Value = v
        backMap = New Bitmap(1, 1)
    End Sub

    Public Sub New(ByVal v As Object, ByVal d As System.Drawing.Image)
        Value = v
        backMap = d
    End Sub
    Private value_ As Object
    Property Value() As Object
        Get
            Return value_
        End Get
        Set(ByVal v As Object)
            value_ = CObj(v)

        End Set
    End Property

    Private backMap As Object

    Public Function GetThumbnail() As System.Drawing.Image
        ' The field is typed Object, so each read casts it back to Image here.
        Return CType(backMap, System.Drawing.Image)
    End Function

    Public Sub SetThumbnail(ByVal v As System.Drawing.Image)

        backMap = v
    End Sub


    Public Overrides Function ToString() As String
        Return value_.ToString
    End Function
End Class
End Namespace
