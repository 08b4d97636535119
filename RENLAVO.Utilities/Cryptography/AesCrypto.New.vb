Imports System.Security.Cryptography

Namespace Cryptography
Partial Public Class AesCrypto

    ''' <summary>
    ''' AES-256 in CBC mode with PKCS7 padding; key and IV are derived from the password and salt
    ''' (PBKDF2, at least 8 bytes of salt).
    ''' </summary>
    Public Sub New(password As String, salt As Byte())
        saltBytes = salt
        keyDerivation = New Rfc2898DeriveBytes(password, saltBytes)
        aesProvider = New AesCryptoServiceProvider() With {.KeySize = 256, .Mode = CipherMode.CBC, .Padding = PaddingMode.PKCS7}
        aesProvider.Key = keyDerivation.GetBytes(32)
        aesProvider.IV = keyDerivation.GetBytes(16)
    End Sub

End Class
End Namespace
