Namespace bo
    ''' <summary>
    ''' The item that a route step link row stands for: its kind and its title.
    ''' </summary>
    Friend Class DataChangedArgs
        Private ReadOnly _title As String

        Public Sub New(ByVal title As String, ByVal kind As cg.ItemKind)
            _title = title
            Type = kind
        End Sub

        Public Property Type As cg.ItemKind

        ''' <summary>
        ''' The title shown for the item.
        ''' </summary>
        Public Function GetTitle() As String
            Return _title
        End Function
    End Class
End Namespace
