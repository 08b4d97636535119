' Parses a section by setting the context's kind, reading an image header at the given offset and
' size, packing its fields into an integer-keyed dictionary and handing the serialized bytes to
' the context. A failure clears the validity flag instead of throwing, and in that case nothing is
' stored.
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class CachedMetadataWriter
	Inherits RecordReader

	Public Sub New(ByVal reader As System.IO.BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal context As DictionaryPersistence)

		'BinaryReader for reading the section content.
		Me._reader2 = reader
		Me._offset2 = offset
		Me._size = size
		Me._context = context

	End Sub


	Public Overrides Sub Parse()
		' The kind is set before the header is read, so the context receives it even when the
		' header step later marks the section invalid.
		_context.SetKind(GetState())
		Me.StoreHeaderValues()
	End Sub


	Private Sub StoreHeaderValues()

		Dim header As ImageHeaderReader
		header = New ImageHeaderReader(_reader2, _offset2, _size)


		'Check if everything was successfully read
		If header.IsEnabled() Then
			_isValid = False
			Exit Sub
		End If


		' Keys 0 to 16 are always present, even when a getter returns Nothing, since the
		' dictionary holds Object values.
		Dim Values As New Dictionary(Of Int32, Object) From {
			{0, header.GetSizeOfCode()},
			{1, header.GetSizeOfData()},
			{2, header.GetAddressOfEntry()},
			{3, header.GetImageBase()},
			{4, header.GetField04()},
			{5, header.GetField05()},
			{6, header.GetField06()},
			{7, header.GetField07()},
			{8, header.GetField08()},
			{9, header.GetField09()},
			{10, header.GetField10()},
			{11, header.GetField11()},
			{12, header.GetField12()},
			{13, header.GetField13()},
			{14, header.GetField14()},
			{15, header.GetField15()},
			{16, header.GetField16()}
		}

		' Key 17 is mandatory: if it is empty, the method returns without storing anything,
		' whereas keys 18 to 24 are added only when they carry a value.
		If Not String.IsNullOrEmpty(header.GetField17()) Then
			Values.Add(17, header.GetField17())
		Else
			_isValid = False
			Exit Sub
		End If
		If Not String.IsNullOrEmpty(header.GetField18()) Then Values.Add(18, header.GetField18())
		If Not String.IsNullOrEmpty(header.GetField19()) Then Values.Add(19, header.GetField19())
		If header.GetField20() IsNot Nothing Then Values.Add(20, header.GetField20())
		If header.GetField21() IsNot Nothing Then Values.Add(21, header.GetField21())
		If Not String.IsNullOrEmpty(header.GetField22()) Then Values.Add(22, header.GetField22())
		If header.GetField23() IsNot Nothing Then Values.Add(23, header.GetField23())
		If header.GetField24() IsNot Nothing Then Values.Add(24, header.GetField24())


		Dim bytes = DictionarySerializer.Serialize(Values)
		_context.StoreBytes(bytes, _offset2 - 20)
	End Sub

End Class
