' Abstract base for block readers: each subclass implements Read to fill the primary and secondary
' buffers from the image reader, and callers then fetch those buffers through the two getters.
Imports System.IO

Friend MustInherit Class BlockReaderBase

	Public MustOverride Sub Read()

	Public Function GetSecondaryBuffer() As Byte()
		Return _secondaryBuffer
	End Function


	Public Function GetPrimaryBuffer() As Byte()
		Return _primaryBuffer
	End Function

	''' <summary>
	''' reader for the underlying image file
	''' </summary>
	Protected _reader As BinaryReader

	Protected _offset As Int64

	Protected _isEncrypted As Boolean

	Protected _primaryBuffer As Byte()

	Protected _secondaryBuffer As Byte()

End Class
