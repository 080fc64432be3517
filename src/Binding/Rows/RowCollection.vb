' Holds one bound row: cell values in the binder's column order, added through AddItem, plus the
' source object the row was built from.
Namespace Binding.Rows
    Friend Class RowCollection
        Inherits System.Collections.CollectionBase

        Private owner As Object
        Private modelobject As Object

        Public Sub New(ByVal owner As Binding.Sources.DataBinder, ByVal modelobject As Object)
            MyBase.New()
            Me.owner = owner
            Me.modelobject = modelobject
        End Sub

        ''' <summary>
        ''' Index i matches position i in the binder's ColumnNames.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal enumint As Integer) As Object
            Get
                Return List(enumint)
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Return modelobject
            End Get
        End Property

        ''' <summary>
        ''' 添加一个实例
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AddItem(ByVal value As Object) As Integer
            ' Returns the new item's index, which equals its column position when values are added
            ' in column order.
            Return List.Add(value)
        End Function

    End Class
End Namespace
