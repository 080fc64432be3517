Namespace Native
Class LegacyInterop
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String,
       ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String,
       ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace
