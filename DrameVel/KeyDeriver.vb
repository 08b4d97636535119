Imports System.Security.Cryptography

''' <summary>
''' PBKDF2 key derivation for PayloadCipher and KeyDerivationData. Iv() is the 16-byte salt the
''' key is derived with (PayloadCipher reads it back as the envelope's tag); Salt() is the 12-byte
''' nonce handed to AesGcmCipher.
''' </summary>
Friend NotInheritable Class KeyDeriver

    Private Const DefaultIterations As Integer = 10000

    Private ReadOnly _password As String
    Private ReadOnly _salt As Byte()
    Private ReadOnly _nonce As Byte()
    Private ReadOnly _iterations As Integer

    Public Sub New(password As String)
        Me.New(password, RandomBytes(16), DefaultIterations)
    End Sub

    Public Sub New(password As String, salt As Byte(), iterations As Integer)
        _password = password
        _salt = salt
        _iterations = iterations
        _nonce = RandomBytes(12)
    End Sub

    Public Function DeriveKey(length As Integer) As Byte()
        Using pbkdf2 As New Rfc2898DeriveBytes(_password, _salt, _iterations)
            Return pbkdf2.GetBytes(length)
        End Using
    End Function

    Public Function Salt() As Byte()
        Return _nonce
    End Function

    Public Function Iv() As Byte()
        Return _salt
    End Function

    Public Function Iterations() As Integer
        Return _iterations
    End Function

    Private Shared Function RandomBytes(count As Integer) As Byte()
        Dim bytes(count - 1) As Byte
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(bytes)
        End Using
        Return bytes
    End Function

End Class
