Imports System.Security.Cryptography

' 解读sztable.z5中的注册密文：Triple DES，密文为base64，原文为Unicode。
' 只解密，不生成密钥，也不加密。
Public NotInheritable Class Simple3Des
    ''' <summary>
    ''' This single provider holds the key and IV set by the constructor and is reused by every
    ''' DecryptData call.
    ''' </summary>
    Private TripleDes As New TripleDESCryptoServiceProvider

    ' 密钥取key的SHA1散列，IV取空串的SHA1散列，各自截断或补零到所需长度（24字节和8字节）。
    Sub New(ByVal key As String)
        Dim sha1 As New SHA1CryptoServiceProvider
        Dim hkey() As Byte = sha1.ComputeHash(System.Text.Encoding.Unicode.GetBytes(key))
        Dim hiv() As Byte = sha1.ComputeHash(System.Text.Encoding.Unicode.GetBytes(""))
        ' With TripleDES's default 192-bit key, the 20-byte SHA1 hash gains 4 zero bytes, and the
        ' IV keeps the first 8 of its 20 bytes.
        ReDim Preserve hkey(TripleDes.KeySize \ 8 - 1)
        ReDim Preserve hiv(TripleDes.BlockSize \ 8 - 1)
        TripleDes.Key = hkey
        TripleDes.IV = hiv
    End Sub

    ' 不是有效密文时抛出异常（FormatException或CryptographicException），由调用者显示信息。
    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
        Dim ms As New System.IO.MemoryStream
        ' Writing through the decryptor puts the plaintext into ms, and FlushFinalBlock processes
        ' the last block and strips its padding, throwing if the padding is invalid.
        Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()
        ' The bytes are read as UTF-16 LE, matching the Unicode plaintext.
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
