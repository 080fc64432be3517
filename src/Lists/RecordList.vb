' Wraps a combo box's ObjectCollection as a list of Record entries and reports changes to
' registered handlers. Entries live in the collection passed to SetItems, not in the base class's
' own list, so SetItems must be called before other members or Items() returns Nothing. Adding,
' inserting, replacing, removing and clearing each change the collection first and then invoke the
' combined handler. Lookups and counting raise nothing.
Namespace Lists
''' <typeparam name="T">Model类型</typeparam>
Class RecordList(Of T)
    Inherits CollectionBase

    Private itemsChangedHandler As EventHandler

    Private itemCollection As System.Windows.Forms.ComboBox.ObjectCollection

    Public Sub AddItemsChangedHandler(ByVal handler As EventHandler)
        ' Delegate.Combine with a Nothing list returns the handler itself, so the first
        ' registration needs no special case. Removing the last handler leaves Nothing, which the
        ' ?.Invoke calls skip.
        itemsChangedHandler = CType([Delegate].Combine(itemsChangedHandler, handler), EventHandler)
    End Sub

    Public Sub RemoveItemsChangedHandler(ByVal handler As EventHandler)
        itemsChangedHandler = CType([Delegate].Remove(itemsChangedHandler, handler), EventHandler)
    End Sub

    Public Function Items() As System.Windows.Forms.ComboBox.ObjectCollection
        Return itemCollection
    End Function

    Public Sub SetItems(ByVal value As System.Windows.Forms.ComboBox.ObjectCollection)
        itemCollection = value
    End Sub

    Default Public Property Item(ByVal idx As Integer) As Models.Record
        Get
            ' The cast throws if something other than a Record is in the collection, for example
            ' an object added straight to the combo box's Items.
            Return CType(Me.Items()(idx), Models.Record)
        End Get
        Set(ByVal value As Models.Record)
            Me.Items()(idx) = value
            itemsChangedHandler?.Invoke(Me, EventArgs.Empty)
        End Set
    End Property
    Public Function AddRecord(ByVal value As Models.Record) As Integer
        AddRecord = Me.Items().Add(value)
        itemsChangedHandler?.Invoke(Me, EventArgs.Empty)
    End Function

    Public Function IndexOfRecord(ByVal value As Models.Record) As Integer
        Return Me.Items().IndexOf(value)
    End Function

    Public Sub InsertRecord(ByVal idx As Integer, ByVal value As Models.Record)
        Me.Items().Insert(idx, value)
        itemsChangedHandler?.Invoke(Me, EventArgs.Empty)
    End Sub
    Public Sub RemoveRecord(ByVal value As Models.Record)
        Me.Items().Remove(value)
        itemsChangedHandler?.Invoke(Me, EventArgs.Empty)
    End Sub
    Public Sub ClearRecords()
        Me.Items().Clear()
        itemsChangedHandler?.Invoke(Me, EventArgs.Empty)
    End Sub
    Public Function GetItemCount() As Integer
        Return Me.Items().Count
    End Function


    Public Function ContainsRecord(ByVal value As Models.Record) As Boolean
        Return (Me.Items().Contains(value))
    End Function

End Class
End Namespace
