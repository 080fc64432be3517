Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Namespace Crypto
Friend Class StringCipher
    ''' <summary>
    ''' Typed as Object, so Key, IV, KeySize, BlockSize and CreateEncryptor are bound late, at run
    ''' time; the constructor sets it once and Encrypt and Decrypt share it.
    ''' </summary>
    Private TripleDES As Object
    ''' <summary>
    ''' 获取密钥
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <param name="KeySize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetLegalKey(ByVal Key As String, ByVal KeySize As Integer) As Byte()
        ' Hashes the UTF-16 bytes of Key with SHA-1, which gives 20 bytes, then resizes the hash
        ' to KeySize bytes: a larger size keeps all 20 bytes and pads with zeros, and a smaller
        ' size keeps only the leading bytes.
        Dim result As Byte()
        Dim sha As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
        Dim keyBytes As Byte() = Encoding.Unicode.GetBytes(Key)
        Dim hash As Byte() = sha.ComputeHash(keyBytes)
        ReDim Preserve hash(KeySize - 1)
        result = hash
        Return result
    End Function
    ''' <summary>
    ''' 初始化加密算法类
    ''' </summary>
    ''' <param name="Key">
    ''' 密钥
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Key As String)

        ' With the provider's default 192-bit key and 64-bit block, the key is 24 bytes (20 hash
        ' bytes plus 4 zeros) and the IV is 8 hash bytes, so the same Key string always yields the
        ' same key and IV.
        TripleDES = New TripleDESCryptoServiceProvider
        TripleDES.Key = GetLegalKey(Key, TripleDES.KeySize \ 8)
        TripleDES.IV = GetLegalKey("", TripleDES.BlockSize \ 8)

    End Sub
    ''' <summary>
    ''' 加密函数
    ''' </summary>
    ''' <param name="Str">
    ''' 要加密的字符串
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Encrypt(ByVal Str As String) As String


        ' FlushFinalBlock writes the padded last block before the stream is read, and Base64 turns
        ' the ciphertext into storable text.
        Dim Buffer As Byte() = Encoding.Unicode.GetBytes(Str)

        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, TripleDES.CreateEncryptor(), CryptoStreamMode.Write)
        cs.Write(Buffer, 0, Buffer.Length)
        cs.FlushFinalBlock()

        Return Convert.ToBase64String(ms.ToArray())
    End Function
    ''' <summary>
    ''' 解密函数
    ''' </summary>
    ''' <param name="Str">
    ''' 要解密的字符串
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Decrypt(ByVal Str As String) As String

        ' Reverses Encrypt step by step, so input must come from Encrypt on an instance built with
        ' the same Key string.
        Dim Buffer As Byte() = Convert.FromBase64String(Str)

        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, TripleDES.CreateDecryptor(), CryptoStreamMode.Write)
        cs.Write(Buffer, 0, Buffer.Length)
        cs.FlushFinalBlock()

        Return Encoding.Unicode.GetString(ms.ToArray())
    End Function
    ''' <summary>
    ''' DES加密
    ''' </summary>
    ''' <param name="strOrigin"></param>
    ''' <param name="strSpacialSymbol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function EncryptDesHex(ByVal strOrigin As String, ByVal strSpacialSymbol As String) As String
        Dim result As String
        ' The 8-byte DES key is the ASCII of the first 8 hex characters of the SHA-1 hash of
        ' strSpacialSymbol, and it is also the IV; DecryptDesHex derives both the same way, so
        ' both sides need the same strSpacialSymbol.
        Dim DESEncrypter As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        ' Encoding.Default is the system ANSI code page, which DecryptDesHex also uses to turn the
        ' result back into text.
        Dim Buffer As Byte() = Encoding.Default.GetBytes(strOrigin)

        DESEncrypter.Key = ASCIIEncoding.ASCII.GetBytes(Left(System.Web.Security.FormsAuthentication.HashPasswordForStoringInConfigFile(strSpacialSymbol, "sha1"), 8))


        DESEncrypter.IV = DESEncrypter.Key

        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream
        Dim cs As CryptoStream = New CryptoStream(ms, DESEncrypter.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        cs.Write(Buffer, 0, Buffer.Length)
        cs.FlushFinalBlock()
        ' Each ciphertext byte becomes two uppercase hex digits, so 8 bytes give 16 characters.
        Dim ret As StringBuilder = New StringBuilder()
        Dim b As Byte
        Dim bytes As Byte() = ms.ToArray()
        For Each b In bytes
            ret.AppendFormat("{0:X2}", b)
        Next

        result = ret.ToString()
        Return result
    End Function

    ''' <summary>
    ''' DES解密
    ''' </summary>
    ''' <param name="strOrigin"></param>
    ''' <param name="strSpacialSymbol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function DecryptDesHex(ByVal strOrigin As String, ByVal strSpacialSymbol As String) As String
        Dim result As String
        Dim DESDecrypter As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        ' Two hex characters make one byte: a 16-character input gives an upper bound of 7, so
        ' there are 8 bytes at indices 0 to 7.
        Dim Buffer(CInt(strOrigin.Length / 2 - 1)) As Byte
        Dim i, myInt As Integer
        For i = 0 To Buffer.Length - 1
            myInt = Convert.ToInt32(strOrigin.Substring(i * 2, 2), 16)
            Buffer(i) = CType(myInt, Byte)
        Next
        DESDecrypter.Key = ASCIIEncoding.ASCII.GetBytes(Left(System.Web.Security.FormsAuthentication.HashPasswordForStoringInConfigFile(strSpacialSymbol, "sha1"), 8))


        DESDecrypter.IV = DESDecrypter.Key
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream
        Dim cs As CryptoStream = New CryptoStream(ms, DESDecrypter.CreateDecryptor(), CryptoStreamMode.Write)
        cs.Write(Buffer, 0, Buffer.Length)
        cs.FlushFinalBlock()

        result = Encoding.Default.GetString(ms.ToArray)
        Return result
    End Function
End Class
End Namespace
