''' <summary>
''' Stellt einen Verschlüsselungsprozess auf Grundlage des AES-Algorithmus zur Verfügung.
''' </summary>
Friend NotInheritable Class AesCipher
	Implements IDisposable

	Private ReadOnly _keyMaterial As Byte()

	Private ReadOnly _crypt As Chilkat.Crypt2

	''' <summary>
	''' AES with a 256-bit key, which is keyMaterial (32 bytes).
	''' </summary>
	Public Sub New(ByVal keyMaterial As Byte())
		_keyMaterial = keyMaterial
		_crypt = New Chilkat.Crypt2()
		_crypt.CryptAlgorithm = "aes"
		_crypt.KeyLength = 256
		_crypt.SetEncodedKey(BitConverter.ToString(_keyMaterial).Replace("-", String.Empty), "hex")
	End Sub


	''' <summary>
	''' Encrypt and Decrypt pass the data straight to _crypt, so the result depends on how _crypt is
	''' configured.
	''' </summary>
	Public Function Encrypt(ByVal data As Byte()) As Byte()
		Return _crypt.EncryptBytes(data)
	End Function


	Public Function Decrypt(ByVal data As Byte()) As Byte()
		Return _crypt.DecryptBytes(data)
	End Function


	''' <summary>
	''' IsDisposed is set even when disposing is False, so _crypt is disposed at most once.
	''' </summary>
	Protected Sub DisposeCore(ByVal disposing As Boolean)
		If Not Me.IsDisposed Then
			If disposing Then
				_crypt.Dispose()
			End If
		End If

		Me.IsDisposed = True
	End Sub

	Private IsDisposed As Boolean

	Public Sub Dispose() Implements IDisposable.Dispose
		Me.DisposeCore(True)
	End Sub

End Class
