' Computes MD5 digests of either a file's full contents or a string's encoded bytes. Both shared
' functions return the digest as BitConverter text and keep no state between calls. Any exception
' inside either one is turned into an empty string.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace App.Hashing
Friend Class FileHasher

    Public Sub New()
    End Sub

    Public Shared Function ComputeFileHash(ByVal sFilePath As Object) As String

        Try
            ' FileShare.ReadWrite lets the file be opened even while another process has it open
            ' for reading or writing.
            Dim oFileStream As New FileStream(CStr(sFilePath), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim TagetBuffer() As Byte
            Dim oMd5 As MD5
            Dim TagetHashCode() As Byte

            ' VB array bounds are inclusive, so Length - 1 gives exactly Length bytes. A
            ' zero-length file gives an empty array and hashes empty input. A length beyond
            ' Integer range makes CInt throw, which returns "".
            TagetBuffer = New Byte(CInt(oFileStream.Length - 1)) {}
            oFileStream.Read(TagetBuffer, 0, CInt(oFileStream.Length))
            oFileStream.Close()
            oFileStream.Dispose()

            oMd5 = New MD5CryptoServiceProvider
            TagetHashCode = oMd5.ComputeHash(TagetBuffer)
            ' Each byte becomes two uppercase hex digits joined by hyphens, so a 16-byte MD5
            ' digest gives a 47-character string.
            Dim sMD5 As String = BitConverter.ToString(TagetHashCode)

            Return sMD5

        Catch ex As Exception
            ' A missing file, a denied access or an oversized length all end here and give the
            ' same empty result.
            Return ""
        End Try

    End Function

    Public Shared Function ComputeStringHash(ByVal Str As Object) As String

        Try
            Dim oMd5 As MD5 = New MD5CryptoServiceProvider
            Dim TagetHashCode() As Byte
            ' Encoding.Default depends on the platform and the system code page, so the same text
            ' can hash differently on another machine.
            TagetHashCode = oMd5.ComputeHash(Encoding.Default.GetBytes(CStr(Str)))

            Dim sMD5 As String = BitConverter.ToString(TagetHashCode)

            Return sMD5
        Catch ex As Exception
            Return ""
        End Try

    End Function

End Class
End Namespace
