Imports System
Imports System.IO
Imports System.Security.Cryptography

Namespace Cryptography
''' <summary>
''' Provides AES-256 encryption and decryption functionality for secure data processing. 
''' This implementation uses CBC mode with PKCS7 padding and is disposable to ensure proper resource management.
''' </summary>
''' <remarks>
''' - Use this class for encrypting and decrypting data securely using the AES-256 algorithm.
''' - Configured with mode=CBC and padding=PKCS7.
''' - Ensure the proper key size (32 bytes) and IV size (16 bytes) are used.
''' - Remember to dispose the class instance when done to release resources.
''' 
''' Example Usage:
''' Using aesManaged As New AesManaged(key, iv)
'''     Dim encryptedData As Byte() = aesManaged.Encrypt(plainTextBytes)
'''     Dim decryptedData As Byte() = aesManaged.Decrypt(encryptedData)
''' End Using
''' </remarks>
Public Class AesManaged
    Implements IDisposable

    Private ReadOnly _aes As Aes

    ''' <summary>
    ''' Sets key and iv for AES-256 in CBC mode with PKCS7 padding algorithm.
    ''' </summary>
    ''' <param name="key">Secret key (32 bytes)</param>
    ''' <param name="iv">Initial Vector (16 bytes)</param>
    Public Sub New(key As Byte(), iv As Byte())
        ' Validate input parameters
        If key Is Nothing OrElse key.Length <> 32 Then
            Throw New ArgumentException(My.Resources.InvalidKeyLength)
        End If

        If iv Is Nothing OrElse iv.Length <> 16 Then
            Throw New ArgumentException(My.Resources.InvalidIVLength)
        End If

        ' Initialize AES instance
        _aes = Aes.Create()
        _aes.Key = key
        _aes.IV = iv
        _aes.Mode = CipherMode.CBC
        _aes.Padding = PaddingMode.PKCS7
    End Sub

    ''' <summary>
    ''' Encrypts data to byte array.
    ''' </summary>
    ''' <param name="data">Data to encrypt</param>
    ''' <returns>Encrypted data</returns>
    Public Function Encrypt(data As Byte()) As Byte()
        If data Is Nothing OrElse data.Length = 0 Then
            Throw New ArgumentException(My.Resources.InvalidEncryptionData)
        End If

        ' Create encryptor
        Using encryptor As ICryptoTransform = _aes.CreateEncryptor(),
              ms As New MemoryStream(),
              cs As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
            cs.Write(data, 0, data.Length)
            cs.FlushFinalBlock()

            ' Get encrypted array of bytes
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Decrypts byte array.
    ''' </summary>
    ''' <param name="encryptedData">Data to decrypt</param>
    ''' <returns>Decrypted data</returns>
    Public Function Decrypt(encryptedData As Byte()) As Byte()
        If encryptedData Is Nothing OrElse encryptedData.Length = 0 Then
            Throw New ArgumentException(My.Resources.InvalidDecryptionData)
        End If

        ' Create decryptor
        Using decryptor As ICryptoTransform = _aes.CreateDecryptor(),
              ms As New MemoryStream(encryptedData),
              cs As New CryptoStream(ms, decryptor, CryptoStreamMode.Read),
              resultStream As New MemoryStream()
            cs.CopyTo(resultStream)
            Return resultStream.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Encrypts stream to another stream.
    ''' </summary>
    ''' <param name="inputStream">Stream to encrypt</param>
    ''' <param name="outputStream">Result stream</param>
    Public Sub EncryptStream(inputStream As Stream, outputStream As Stream)
        ' Validate input parameters
        If inputStream Is Nothing Then Throw New ArgumentNullException(My.Resources.InvalidInputStream)
        If outputStream Is Nothing Then Throw New ArgumentNullException(My.Resources.InvalidOutputStream)

        ' Create encryptor
        Using encryptor As ICryptoTransform = _aes.CreateEncryptor(),
              cs As New CryptoStream(outputStream, encryptor, CryptoStreamMode.Write)
            inputStream.CopyTo(cs)
            cs.FlushFinalBlock()
        End Using
    End Sub

    ''' <summary>
    ''' Decrypts stream to another stream.
    ''' </summary>
    ''' <param name="inputStream">Stream to decrypt</param>
    ''' <param name="outputStream">Result stream</param>
    Public Sub DecryptStream(inputStream As Stream, outputStream As Stream)
        ' Validate input parameters
        If inputStream Is Nothing Then Throw New ArgumentNullException(My.Resources.InvalidInputStream)
        If outputStream Is Nothing Then Throw New ArgumentNullException(My.Resources.InvalidOutputStream)

        ' Create decryptor
        Using decryptor As ICryptoTransform = _aes.CreateDecryptor(),
              cs As New CryptoStream(inputStream, decryptor, CryptoStreamMode.Read)
            cs.CopyTo(outputStream)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _aes.Dispose()
    End Sub
End Class
End Namespace
