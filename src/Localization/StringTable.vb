' Stand-in for the program's hidden-string table. The real table decodes the program's strings and
' resource names from an encoded store that is not in the source; this one decodes nothing and
' returns String.Empty for every key.
Namespace Localization
    Friend Class StringTable
        Public Shared Function GetString(ByVal key As Integer) As String
            Return String.Empty
        End Function

        Public Shared Function GetText(ByVal key As Integer) As String
            Return String.Empty
        End Function

        Public Shared Function acbo(ByVal key As Integer) As String
            Return String.Empty
        End Function

        Public Shared Function Lookup(ByVal key As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace
