Friend NotInheritable Class PayloadCipher

	Private Shared ReadOnly _entropy As Byte() = KeyGenerator.GenerateKey(KeyDecryptor.DecryptToString(StringResources2.GetString(-1982257105), StringResources2.GetString(-1982322940)))

	Public Shared Function Encrypt(data As Byte()) As String

		If data Is Nothing Then Throw New ArgumentNullException(StringResources2.GetString(-1982256752))

		Dim password As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982256755), StringResources2.GetString(-1982332479))
		Dim pbkdf2 = New KeyDeriver(password)
		Dim key = ProtectKey(pbkdf2.DeriveKey(32))
		Dim aes = New AesGcmCipher(UnprotectKey(key), pbkdf2.Salt())
		Dim encryptedData As Byte()

		Try
			encryptedData = aes.Encrypt(data)
		Finally
			aes.Dispose()
		End Try

		Return Convert.ToBase64String(WriteEnvelope(encryptedData, pbkdf2))

	End Function

	Public Shared Function Decrypt(str As String) As Byte()

		If String.IsNullOrEmpty(str) Then Throw New ArgumentException(String.Format(StringResources2.GetString(-1982317105), StringResources2.GetString(-1982256642)), StringResources2.GetString(-1982256662))

		Dim data As Byte()
		Try
			Dim base64 = Convert.FromBase64String(str)
			Using stream = New System.IO.MemoryStream(base64)
				Using reader = New System.IO.BinaryReader(stream)
					Dim encryptedDataLength = reader.ReadInt32()
					Dim encryptedData = reader.ReadBytes(encryptedDataLength)
					Dim iv = reader.ReadBytes(12)
					Dim tag = reader.ReadBytes(16)
					Dim iterations = reader.ReadInt32()
					Dim password As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982256755), StringResources2.GetString(-1982332479))
					Dim pbkdf2 As New KeyDeriver(password, tag, iterations)
					Dim key = ProtectKey(pbkdf2.DeriveKey(32))
					Using aes As New AesGcmCipher(UnprotectKey(key), iv)
						data = aes.Decrypt(encryptedData)
					End Using
				End Using
			End Using
		Catch
			data = Nothing
		End Try

		Return data
	End Function

	Private Shared Function WriteEnvelope(data As Byte(), pbkdf2 As KeyDeriver) As Byte()
		Using stream = New System.IO.MemoryStream()
			Using writer = New System.IO.BinaryWriter(stream)
				writer.Write(data.Length)
				writer.Write(data)
				writer.Write(pbkdf2.Salt())
				writer.Write(pbkdf2.Iv())
				writer.Write(pbkdf2.Iterations())
				Return stream.ToArray()
			End Using
		End Using
	End Function

	Private Shared Function ProtectKey(data As Byte()) As Byte()
		Return System.Security.Cryptography.ProtectedData.Protect(data, _entropy, System.Security.Cryptography.DataProtectionScope.CurrentUser)
	End Function

	Private Shared Function UnprotectKey(data As Byte()) As Byte()
		Return System.Security.Cryptography.ProtectedData.Unprotect(data, _entropy, System.Security.Cryptography.DataProtectionScope.CurrentUser)
	End Function
End Class
