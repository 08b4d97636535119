' Carries the parameters for deriving a key: hash, optional timestamp, salt, IV, iteration count
' and key size, restored from JSON through the marked constructor. FilePath is not a constructor
' argument, so it must be set separately before ToDerivedKeySpec is called. That method turns the
' path into a file key through KeyGenerator and builds a KeyDeriver from the key, the salt and the
' iteration count.
Imports Newtonsoft.Json

Friend NotInheritable Class KeyDerivationData
#Region "Properties"
	Private _hash As Byte()
	Private _timestamp As DateTime?
	Private _salt As Byte()
	Private _iv As Byte()
	Private _iterations As Integer
	Private _keySize As Integer
	Private _filePath As String
#End Region

#Region "Initialize/Dispose"
	''' <summary>
	''' Json.NET uses this constructor when deserializing, matching its parameters to JSON property
	''' names.
	''' </summary>
	<JsonConstructor>
	Public Sub New(hash As Byte(), timestamp As DateTime?, salt As Byte(), iv As Byte(), iterations As Integer, keySize As Integer)
		Me.Hash = hash
		Me.Timestamp = timestamp
		Me.Salt = salt
		Me.IV = iv
		Me.Iterations = iterations
		Me.KeySize = keySize
	End Sub
#End Region

#Region "Public Functions"
	Public Property Hash As Byte()
		Get
			Return Me._hash
		End Get
		Set(value As Byte())
			Me._hash = value
		End Set
	End Property

	Public Property Timestamp As DateTime?
		Get
			Return Me._timestamp
		End Get
		Set(value As DateTime?)
			Me._timestamp = value
		End Set
	End Property

	Public Property Salt As Byte()
		Get
			Return Me._salt
		End Get
		Set(value As Byte())
			Me._salt = value
		End Set
	End Property

	Public Property IV As Byte()
		Get
			Return Me._iv
		End Get
		Set(value As Byte())
			Me._iv = value
		End Set
	End Property

	Public Property Iterations As Integer
		Get
			Return Me._iterations
		End Get
		Set(value As Integer)
			Me._iterations = value
		End Set
	End Property

	Public Property KeySize As Integer
		Get
			Return Me._keySize
		End Get
		Set(value As Integer)
			Me._keySize = value
		End Set
	End Property

	Public Property FilePath As String
		Get
			Return Me._filePath
		End Get
		Set(value As String)
			Me._filePath = value
		End Set
	End Property

	Public Function ToDerivedKeySpec() As KeyDeriver
		' Of the stored values, only FilePath, Salt and Iterations feed the KeyDeriver; Hash, IV,
		' KeySize and Timestamp are carried but unused here.
		Dim fileKey As String = KeyGenerator.GenerateFileKey(Me.FilePath)

		Return New KeyDeriver(fileKey, Me.Salt, Me.Iterations)
	End Function

#End Region

End Class
