' Reads a header block at a stored offset through HeaderReader and, when it is valid, packs eleven
' of its fields into an integer-keyed dictionary, serializes it and stores the bytes on the shared
' DictionaryPersistence context under that offset. Parse runs the steps in order: it records the
' state on the context first, then reads the header.
Imports System.IO
Imports System.Text.RegularExpressions

Friend NotInheritable Class EntrySerializeTask
	Inherits RecordReader

	Public Sub New(reader As BinaryReader, offset As Int64, size As Int64, count As Int32, context As DictionaryPersistence)
		_offset2 = offset
		_size = size
		_count = count
		_reader2 = reader
		_context = context
	End Sub

	Public Overrides Sub Parse()
		_context.SetKind(GetState)
		Me.ReadHeader()
	End Sub

	Private Sub ReadHeader()
		Dim header As HeaderReader = New HeaderReader(_reader2, _offset2, _size, _count)

		' An invalid header stores nothing and only clears _isValid.
		If header.GetIsInvalid Then
			_isValid = False
			Exit Sub
		End If

		' Keys 0 through 10 are assigned in this fixed order, so renumbering them changes the
		' serialized output.
		Dim serialized As Byte() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(New Dictionary(Of Int32, Object) From {
			{0, header.GetMajorVersion},
			{1, header.GetMinorVersion},
			{2, header.GetEntryCount},
			{3, header.GetHeaderFlags},
			{4, header.GetDataOffset},
			{5, header.GetTableOffset},
			{6, header.GetTableSize},
			{7, header.GetFirstBlockSize},
			{8, header.GetSecondBlockSize},
			{9, header.GetFirstBlock},
			{10, header.GetSecondBlock}
			})

		Dim data As Byte() = serialized

		_context.StoreBytes(data, _offset2)
	End Sub

	Public Shared Function MatchesFilter(reader As BinaryReader, filterMatch As Match, descriptor As ArtifactDescriptor) As Boolean
		Return HeaderReader.TryReadBlock(reader, filterMatch, descriptor)
	End Function

End Class
