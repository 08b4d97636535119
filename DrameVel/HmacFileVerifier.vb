' Checks a file against an expected HMAC-SHA256. The key is derived at the given key size, the
' whole file is hashed from position zero while others may still read or write it, and a match
' returns Success, otherwise TrustBadDigest.
Imports System.Security.Cryptography
Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class HmacFileVerifier

   Friend Shared Function VerifyHash(ByVal keyData As KeyDerivationData) As HResultCode
      Dim key As Byte() = keyData.ToDerivedKeySpec().DeriveKey(keyData.KeySize)
      Using stream As New IO.FileStream(keyData.FilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
         stream.Position = 0L
         Using hmac As New HMACSHA256(key)
            Return If(HashesMatch(hmac.ComputeHash(stream), keyData.Hash), HResultCode.Success, HResultCode.TrustBadDigest)
         End Using
      End Using
   End Function

   Private Shared Function HashesMatch(ByVal computed As Byte(), ByVal expected As Byte()) As Boolean
      Return ByteArrayExtension.IsEqual(computed, expected)
   End Function

End Class
