' Checks whether a value exactly equals one entry of a comma-separated list, or returns True
' outright when the match-all flag is set.
Namespace App.Tokens
Friend Class TokenMatcher

    Public Sub New()
    End Sub

    Public Shared Function ContainsToken(ByVal strValue As Object, ByVal strList As Object, ByVal blnAll As Boolean) As Boolean

        ' strList is never read when blnAll is True, so any list value is accepted in that case.
        If blnAll Then
            Return True
        End If

        ' This split runs outside the Try, so a conversion failure here reaches the caller.
        ' Entries are not trimmed: "b" matches "a,b" but not "a, b".
        Dim arrTokens As String() = CStr(strList).Split(New Char() {","c})

        Try
            For i As Integer = 0 To arrTokens.Length - 1
                ' The comparison is an ordinal, case-sensitive string equality, so "B" does not
                ' match "b".
                If CStr(strValue) = arrTokens(i) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try

        Return False

    End Function

End Class
End Namespace
