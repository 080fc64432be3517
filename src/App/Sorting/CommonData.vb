' Sorts SortEntry rows through the non-generic IComparer. Column 1 orders rows by their Value
' text, and every other column number orders them by Key parsed as a Double. The stored
' ListSortDirection decides the sign of each result. Enum value 0 (Ascending) keeps the natural
' order, and any other value reverses it. SortEntry stores its two strings in Object fields and
' casts them back on read.
Namespace App.Sorting
    Friend Class RowComparer
        Implements System.Collections.IComparer

        Private sortColumn As Integer
        Private sortDirection As System.ComponentModel.ListSortDirection

        Public Sub New(ByVal column As Integer, ByVal direction As System.ComponentModel.ListSortDirection)
            sortColumn = column
            Me.sortDirection = direction
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim first, second As App.Models.SortEntry
            Dim column As Integer
            ' CType throws if either argument is not a SortEntry, so the list being sorted must
            ' hold only SortEntry objects.
            first = CType(x, App.Models.SortEntry)
            second = CType(y, App.Models.SortEntry)
            column = sortColumn
            If column = 1 Then
                Return CompareText(first.Value, second.Value)
            End If
            ' CDbl throws when Key is Nothing or is not numeric text, so any column other than 1
            ' needs numeric keys in every row.
            Return CompareNumbers(CDbl(first.Key), CDbl(second.Key))
        End Function

        Private Function CompareText(ByVal first As String, ByVal second As String) As Integer
            ' The sign is flipped for descending. For example, String.Compare("a", "b") is
            ' negative, and times -1 it becomes positive, so "b" sorts first.
            Return String.Compare(first, second) * If(CInt(sortDirection) = 0, 1, -1)
        End Function

        Private Function CompareDates(ByVal first As Date, ByVal second As Date) As Integer
            Dim isLater As Boolean = Date.Compare(first, second) > 0
            If isLater Then
                Return If(CInt(sortDirection) = 0, 1, -1)
            End If
            Dim isEarlier As Boolean = Date.Compare(first, second) < 0
            If isEarlier Then
                Return If(CInt(sortDirection) = 0, -1, 1)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' The result is always -1, 0 or 1. For example, 2 against 5 gives -1 ascending and 1
        ''' descending. A NaN makes both tests false, so it returns 0.
        ''' </summary>
        Private Function CompareNumbers(ByVal first As Double, ByVal second As Double) As Integer
            Dim isGreater As Boolean = (first > second)
            If isGreater Then
                Return If(CInt(sortDirection) = 0, 1, -1)
            End If
            Dim isLess As Boolean = (first < second)
            If isLess Then
                Return If(CInt(sortDirection) = 0, -1, 1)
            End If
            Return 0
        End Function

    End Class
End Namespace

Namespace App.Models
    Friend Class SortEntry
        ''' <summary>
        ''' Both fields are typed Object but only ever receive Strings, so the DirectCast calls in
        ''' the properties succeed. An unset field reads back as Nothing.
        ''' </summary>
        Private keyText, valueText As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal entryKey As String, ByVal entryValue As String)
            Me.keyText = entryKey
            Me.valueText = entryValue
        End Sub

        Public Property Key() As String
            Get
                Return DirectCast(keyText, String)
            End Get
            Set(ByVal newKey As String)
                keyText = newKey
            End Set
        End Property

        Public Property Value() As String
            Get
                Return DirectCast(valueText, String)
            End Get
            Set(ByVal newValue As String)
                valueText = newValue
            End Set
        End Property

    End Class
End Namespace
