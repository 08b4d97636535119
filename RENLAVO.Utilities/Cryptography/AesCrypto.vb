' Encrypts and decrypts whole byte arrays in memory with AES, taking encryptors and decryptors
' from the provider the instance holds. Both directions use that provider's key and IV, so a round
' trip through the same instance returns the original bytes. Dispose releases the provider and the
' key derivation object.
Imports System.IO
Imports System.Security.Cryptography

Namespace Cryptography
Public Class AesCrypto
    Implements IDisposable
    Private ReadOnly aesProvider As AesCryptoServiceProvider
    Private ReadOnly keyDerivation As Rfc2898DeriveBytes
    Private ReadOnly saltBytes As Byte()
    Private disposedValue As Boolean

    Public Function EncryptBytes(buffer As Byte()) As Byte()
        Dim mstream = New MemoryStream()
        Dim streamWriter As CryptoStream = New CryptoStream(mstream, aesProvider.CreateEncryptor(), CryptoStreamMode.Write)
        Try
            streamWriter.Write(buffer, 0, buffer.Length)
            ' FlushFinalBlock writes the padded last block; without it ToArray would return cipher
            ' text missing its final block.
            streamWriter.FlushFinalBlock()
        Catch ex As CryptographicException
            Throw
        End Try

        Return mstream.ToArray()
    End Function

    Public Function DecryptBytes(buffer As Byte()) As Byte()
        Using mstream = New MemoryStream(buffer)
            Using cstream As CryptoStream = New CryptoStream(mstream, aesProvider.CreateDecryptor(), CryptoStreamMode.Read)
                ' Sized to the cipher text length, because padded plain text is never longer than
                ' its cipher text.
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
            If disposing Then
                If Me.aesProvider IsNot Nothing Then
                    Me.aesProvider.Dispose()
                End If

                If Me.keyDerivation IsNot Nothing Then
                    Me.keyDerivation.Dispose()
                End If
            End If
        End If

        ' Set outside the check so that repeated Dispose calls skip the release work.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
End Namespace
