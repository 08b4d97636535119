' Decrypts byte arrays in memory with Triple DES in CBC mode, using a key and IV fixed when the
' instance is built. The instance is reused for each call until Dispose clears the provider.
Imports System.IO
Imports System.Security.Cryptography

Namespace Cryptography
Public Class TripleDESCrypto
    Implements IDisposable
    Private ReadOnly tripleDesProvider As TripleDESCryptoServiceProvider
    Private disposedValue As Boolean

    Public Sub New(ByVal key As Byte(), ByVal iv As Byte())
        tripleDesProvider = New TripleDESCryptoServiceProvider
        tripleDesProvider.Mode = CipherMode.CBC
        ' The Key and IV setters validate lengths, so a key that is not 16 or 24 bytes or an IV
        ' that is not 8 bytes raises CryptographicException here.
        tripleDesProvider.Key = key
        tripleDesProvider.IV = iv
    End Sub

    Public Function DecryptBytes(buffer As Byte()) As Byte()
        Using mstream = New MemoryStream(buffer)
            Using cstream As CryptoStream = New CryptoStream(mstream, tripleDesProvider.CreateDecryptor(), CryptoStreamMode.Read)
                ' With the default PKCS7 padding and 8-byte blocks, a 24-byte cipher text decrypts
                ' to between 16 and 23 bytes, so this buffer always has room.
                Dim buffer2 = New Byte(CInt(mstream.Length - 1)) {}
                Dim count As Integer
                Try
                    count = cstream.Read(buffer2, 0, CInt(mstream.Length))
                Catch ex As CryptographicException
                    Throw
                End Try

                ' The padding is removed, so the plain text is shorter than the cipher text.
                Array.Resize(buffer2, count)
                Return buffer2
            End Using
        End Using
    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing AndAlso Me.tripleDesProvider IsNot Nothing Then
                Me.tripleDesProvider.Clear()
            End If
        End If

        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
End Namespace
