Namespace DataAccess2
Partial Friend Class ConnectionManager

End Class
End Namespace
