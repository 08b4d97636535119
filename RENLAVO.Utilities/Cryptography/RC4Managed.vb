Namespace Cryptography
''' <summary>
''' Provides RC4-based encryption and decryption functionality for secure data processing. 
''' This implementation uses the RC4 stream cipher for its simplicity and efficiency.
''' </summary>
''' <remarks>
''' - Use this class for encrypting and decrypting data securely using the RC4 algorithm.
''' - The RC4 algorithm is known for being fast and effective for stream-based encryption.
''' - Remember to dispose the class instance when done to release resources.
''' 
''' WARNING:
''' - RC4 is considered insecure for modern cryptographic purposes due to vulnerabilities in its design.
''' - Avoid using this class for applications requiring strong security unless combined with additional cryptographic safeguards.
''' 
''' Example Usage:
''' Using rc4Managed As New RC4Managed(keyBytes)
'''     Dim encryptedData As Byte() = rc4Managed.Encrypt(plainTextBytes)
'''     Dim decryptedData As Byte() = rc4Managed.Decrypt(encryptedData)
''' End Using
''' </remarks>
Public Class RC4Managed
    Implements IDisposable

    Private ReadOnly _iLen As Integer
    Private _desKey() As Byte
    Private _bDisposed As Boolean

    Public Sub New(ByVal key() As Byte)
        If key Is Nothing Then
            Throw New ArgumentNullException(My.Resources.InvalidKeyLength)
        End If
        _desKey = CType(key.Clone(), Byte())
        _iLen = key.Length
    End Sub

    Public Function Decrypt(ByVal inputBuffer() As Byte) As Byte()
        Dim S As Byte() = New Byte(255) {}
        ProcessKeyBytes(S)
        Decrypt = RC4Encode(S, inputBuffer)
    End Function

    Public Function Encrypt(ByVal inputBuffer() As Byte) As Byte()
        Dim S As Byte() = New Byte(255) {}
        ProcessKeyBytes(S)
        Encrypt = RC4Encode(S, inputBuffer)
    End Function

    Private Sub ProcessKeyBytes(ByRef S As Byte())
        Dim i, j As Integer

        For i = 0 To 255
            S(i) = CType(i, Byte)
        Next i

        j = 0
        For i = 0 To 255
            j = (j + S(i) + _desKey(i Mod _iLen)) Mod 256
            ProcessSwap(S, i, j)
        Next i
    End Sub

    Private Sub ProcessSwap(ByRef S() As Byte, ByVal i As Integer, ByVal j As Integer)
        Dim Temp As Byte = S(i)
        S(i) = S(j)
        S(j) = Temp
    End Sub

    Private Function RC4Encode(ByRef S() As Byte, ByVal inputBuffer() As Byte) As Byte()
        Dim i, j, k, ii As Integer
        Dim outputBuffer() As Byte

        outputBuffer = New Byte(inputBuffer.Length - 1) {}
        i = 0

        ' Create a for loop to decrypt the input buffer.
        j = 0
        For ii = 0 To inputBuffer.Length - 1

            ' Every iteration, increment i by 1, and j by the ith element of the s array.
            i = (i + 1) Mod 256
            j = (j + S(i)) Mod 256

            ' Switch the array values at indices i and j
            ProcessSwap(S, i, j)

            ' Get k
            k = (CInt(S(i)) + S(j)) Mod 256

            ' Get the next output byte by XORing the current byte with the next byte from s.
            outputBuffer(ii) = inputBuffer(ii) Xor S(k)
        Next ii

        Return outputBuffer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _bDisposed Then
            If disposing Then
                Array.Clear(_desKey, 0, _desKey.Length)
                _desKey = Nothing
            End If
        End If
        _bDisposed = True
    End Sub
End Class
End Namespace
