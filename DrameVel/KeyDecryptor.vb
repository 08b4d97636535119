''' <summary>
''' Decrypts text with a password through AesDecryptor and reads the resulting bytes as UTF-8.
''' </summary>
Friend NotInheritable Class KeyDecryptor

   Public Shared Function DecryptToString(ByVal encryptedValue As String, ByVal password As String) As String
      Dim bytes As Byte() = AesDecryptor.DecryptText(encryptedValue, password)
      Return Text.Encoding.UTF8.GetString(bytes)
   End Function

End Class
