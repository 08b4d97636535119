' Encrypts and decrypts byte arrays with AES-GCM through BouncyCastle, using one key and one
' 12-byte nonce fixed at construction. Each call builds a fresh cipher, so Encrypt returns
' ciphertext followed by a 16-byte tag, which is the layout Decrypt expects.
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Modes
Imports Org.BouncyCastle.Crypto.Parameters

Friend NotInheritable Class AesGcmCipher
    Implements IDisposable
    Private ReadOnly key() As Byte
    Private ReadOnly nonce() As Byte

    Public Sub New(a() As Byte, [as]() As Byte)
        ' Only 16-, 24- or 32-byte keys are accepted, matching AES-128, AES-192 and AES-256.
        If a Is Nothing OrElse Not (a.Length = 16) And Not (a.Length = 24) And Not (a.Length = 32) Then
            Throw New ArgumentException(StringResources2.GetString(-1982317401))
        End If
        If [as] Is Nothing OrElse [as].Length <> 12 Then
            Throw New ArgumentException(StringResources2.GetString(-1982317537))
        End If
        ' The key array is kept by reference, so Dispose also zeroes the caller's array.
        Me.key = a
        Me.nonce = CType([as].Clone(), Byte())
    End Sub

    Public Function Encrypt(a() As Byte) As Byte()
        If a Is Nothing OrElse a.Length = 0 Then
            Throw New ArgumentException(StringResources2.GetString(-1982317524))
        End If
        Dim cipher As New GcmBlockCipher(New AesEngine())
        Dim parameters As New AeadParameters(New KeyParameter(key), 128, nonce)
        cipher.Init(True, parameters)
        ' The output holds the ciphertext plus the 128-bit tag: 5 input bytes give 21 output
        ' bytes.
        Dim output(a.Length + 16 - 1) As Byte
        Dim length As Integer = cipher.ProcessBytes(a, 0, a.Length, output, 0)
        cipher.DoFinal(output, length)
        Return output
    End Function

    Public Function Decrypt(a() As Byte) As Byte()
        ' A 16-byte input is only a tag and decrypts to an empty array.
        If a Is Nothing OrElse a.Length < 16 Then
            Throw New ArgumentException(StringResources2.GetString(-1982317504))
        End If
        Dim cipher As New GcmBlockCipher(New AesEngine())
        Dim parameters As New AeadParameters(New KeyParameter(key), 128, nonce)
        cipher.Init(False, parameters)
        Dim output(a.Length - 16 - 1) As Byte
        Dim length As Integer = cipher.ProcessBytes(a, 0, a.Length, output, 0)
        ' DoFinal verifies the tag and throws if it does not match.
        cipher.DoFinal(output, length)
        Return output
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Array.Clear(Me.key, 0, Me.key.Length)
        Array.Clear(Me.nonce, 0, Me.nonce.Length)
    End Sub
End Class
