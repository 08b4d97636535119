' Stand-in for Chilkat's Crypt2 (commercial, not served): symmetric encryption of byte arrays, handed on to System.Security.Cryptography.Aes (CBC, PKCS7 padding, IV of zeros).
Imports System.Security.Cryptography

Public Class Crypt2
    Implements IDisposable

    Private ReadOnly _aes As Aes = Aes.Create()

    Public Sub New()
        _aes.Mode = CipherMode.CBC
        _aes.Padding = PaddingMode.PKCS7
        _aes.IV = New Byte(15) {}
    End Sub

    ''' <summary>
    ''' Only "aes" is handed on.
    ''' </summary>
    Public Property CryptAlgorithm As String = "aes"

    Public Property KeyLength As Integer
        Get
            Return _aes.KeySize
        End Get
        Set(value As Integer)
            _aes.KeySize = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the key from its text form; "hex" and "base64" are read.
    ''' </summary>
    Public Sub SetEncodedKey(key As String, encoding As String)
        If String.Equals(encoding, "base64", StringComparison.OrdinalIgnoreCase) Then
            _aes.Key = Convert.FromBase64String(key)
        Else
            Dim bytes(key.Length \ 2 - 1) As Byte
            For index As Integer = 0 To bytes.Length - 1
                bytes(index) = Convert.ToByte(key.Substring(index * 2, 2), 16)
            Next
            _aes.Key = bytes
        End If
    End Sub

    Public Function EncryptBytes(data As Byte()) As Byte()
        Using encryptor As ICryptoTransform = _aes.CreateEncryptor()
            Return encryptor.TransformFinalBlock(data, 0, data.Length)
        End Using
    End Function

    Public Function DecryptBytes(data As Byte()) As Byte()
        Using decryptor As ICryptoTransform = _aes.CreateDecryptor()
            Return decryptor.TransformFinalBlock(data, 0, data.Length)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _aes.Dispose()
    End Sub

End Class
