Imports System.Security.Cryptography

''' <summary>
''' TripleDES with a key and IV derived from the given text by SHA1; text in and out as Base64.
''' </summary>
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        ' The key text is hashed as UTF-16 bytes, and SHA1 always gives 20 bytes.
        Dim hash() As Byte = New SHA1CryptoServiceProvider().ComputeHash(System.Text.Encoding.Unicode.GetBytes(key))
        ' ReDim Preserve cuts or extends the hash to length bytes. For the default 192-bit key it
        ' extends the 20 bytes to 24, and the last 4 bytes are 0. For the 64-bit block it keeps
        ' the first 8 bytes.
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Sub New(ByVal key As String)
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        ' The IV does not depend on key, so every instance made from the same key text turns the
        ' same plaintext into the same Base64 and can decrypt another instance's output.
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim data() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
        ' The plaintext is encoded as UTF-16 bytes, and TransformFinalBlock pads them to whole
        ' 8-byte blocks before encryption.
        Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
    End Function

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim data() As Byte = Convert.FromBase64String(encryptedtext)
        ' Text that is not Base64 throws FormatException, and a wrong key usually throws
        ' CryptographicException. Neither is caught here, so both reach the caller.
        Return System.Text.Encoding.Unicode.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(data, 0, data.Length))
    End Function
End Class
