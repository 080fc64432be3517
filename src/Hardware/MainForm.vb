' Declares private MainForm state: last value and query, search flag and result, load flag,
' current table, and tick counts.
Namespace Hardware
Partial Class MainForm

    ''' <summary>
    ''' Declared As Object, so any value fits here and readers must cast it back.
    ''' </summary>
    Private _lastValue As Object
    Private _lastQuery As Object
    Private _isSearching As Boolean
    Private _searchResult As Object
    Private _isLoaded As Boolean
    Private _currentTable As Object
    Private _startTicks As Long
    Private _endTicks As Long

End Class
End Namespace
