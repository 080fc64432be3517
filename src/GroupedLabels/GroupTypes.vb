Namespace GroupedLabels
    ''' <summary>
    ''' An item label of a GroupedLabelPanel was clicked; text is the item's text.
    ''' </summary>
    Friend Delegate Sub NotifyHandler(ByVal text As String)

    ''' <summary>
    ''' How a GroupedLabelPanel fills itself: from its Groups dictionary, or from the two levels under
    ''' its SelectedNode.
    ''' </summary>
    Friend Enum ViewMode
        dictionary = 0
        list = 1
    End Enum

    ''' <summary>
    ''' A node of a key tree: its key and its child nodes.
    ''' </summary>
    Friend Class GroupNode
        Private ReadOnly _key As String
        Private ReadOnly _children As List(Of GroupNode)

        Public Sub New(ByVal key As String, ByVal ParamArray children As GroupNode())
            _key = key
            _children = New List(Of GroupNode)(children)
        End Sub

        Public Function GetKey() As String
            Return _key
        End Function

        Public Function GetCollection() As IEnumerable(Of GroupNode)
            Return _children
        End Function
    End Class
End Namespace
