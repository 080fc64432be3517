Namespace Native
Class LegacyInterop
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String,
       ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String,
       ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads one key of an INI file section, or the default when the key is absent.
    ''' </summary>
    Public Shared Function ReadIniValue(ByVal iniFile As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        ' The 1024 null characters form the writable buffer that the ANSI call fills, and its
        ' length is passed as nSize so the call stays within it.
        Dim buffer As String = New String(ChrW(0), 1024)
        ' The call returns the number of characters copied, not counting the terminating null, so
        ' Substring drops the unused part of the buffer; a longer value comes back cut to fit.
        Dim length As Integer = GetPrivateProfileString(section, key, defaultValue, buffer, buffer.Length, iniFile)
        Return buffer.Substring(0, length)
    End Function

End Class
End Namespace
