' Computes keyed HMAC digests and a plain SHA-1 digest of a byte array in one call each. Every
' function creates its algorithm object, hashes the whole buffer and disposes the object before
' returning, so no state is kept between calls. Overloads that take only a buffer key the HMAC
' with a fixed array from EmbeddedBlobs, with each algorithm using a different member. Their
' results match the keyed overload only when that same array is passed as the key.
Imports System.Security.Cryptography

Namespace Cryptography
Public Class Hashing
    Public Shared Function HMACSHA512(buffer As Byte(), key As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA512(key)
            ' HMACSHA512 output is always 64 bytes whatever the input length; the SHA-384,
            ' SHA-256, SHA-1 and MD5 variants below give 48, 32, 20 and 16 bytes.
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACSHA512(buffer As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA512(EmbeddedBlobs.HeaderBlob)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACSHA384(buffer As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA384(EmbeddedBlobs.BodyBlob)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACSHA384(buffer As Byte(), key As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA384(key)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACSHA256(buffer As Byte(), key As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA256(key)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACSHA1(buffer As Byte(), key As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA1(key)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACSHA1(buffer As Byte()) As Byte()
        Using hashAlgorithm = New HMACSHA1(EmbeddedBlobs.FooterBlob)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACMD5(buffer As Byte(), key As Byte()) As Byte()
        Using hashAlgorithm = New HMACMD5(key)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function HMACMD5(buffer As Byte()) As Byte()
        Using hashAlgorithm = New HMACMD5(EmbeddedBlobs.TrailerBlob)
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function

    Public Shared Function SHA1(buffer As Byte()) As Byte()
        ' Unkeyed, so equal buffers always give the same 20-byte digest across calls and
        ' instances.
        Using hashAlgorithm = New SHA1CryptoServiceProvider()
            Dim result = hashAlgorithm.ComputeHash(buffer)
            Return result
        End Using
    End Function
End Class
End Namespace
