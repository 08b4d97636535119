''' <summary>
''' Parser for the structure to define DICT records.
''' </summary>
Friend NotInheritable Class RecordWriter
	Inherits RecordValidatorBase

#Region "member variables"
	Private _group As RecordGroup
#End Region

#Region "constructors"
	''' <summary>
	''' Constructor for creating the parser object.
	''' </summary>
	''' <param name="reader">A BinaryReader connected to the source file from which we're loading the DICT data.</param>
	''' <param name="startOffset">The position in which the record begins.</param>
	''' <param name="endOffset">The position in which the record ends.</param>
	''' <param name="admin">Admin object.</param>
	Public Sub New(ByVal reader As IO.BinaryReader, ByVal startOffset As Long, ByVal endOffset As Long, ByVal admin As DictionaryPersistence)
		_offset2 = startOffset
		_size = endOffset
		_reader2 = reader
		_context = admin
		_values = New List(Of String)()
	End Sub
#End Region

	''' <summary>
	''' First parse the header information, then parse the data.
	''' </summary>
	Public Overrides Sub Parse()

		_context.SetKind(GetState())

		'sub headers
		ParseHeader()

		'data
		ParseData()

	End Sub

	''' <summary>
	''' Parse the sub-structure header, get the name.
	''' </summary>
	Private Sub ParseHeader()

		_group = New RecordGroup(ToString())
		_group.AddItem(New SchemaTableBuilder())

	End Sub

	Private Sub ParseData()

		Dim subHdr As SectionReader2
		Dim dic As Dictionary(Of Integer, Object)
		Dim position As Int64
		Dim dictionary As TableParser

		Dim recNo As Int64 = _offset2 - 1L
		subHdr = New SectionReader2(_reader2, recNo)
		subHdr.ReadSection(_group)

		' try to parse the header
		If Not (subHdr.GetIsValid()) Then
			ErrorReporter2.CheckSection(subHdr)
			_isValid = False
			Return
		End If

		If subHdr.HasMoreData() Then
			AppendFormattedMessage(subHdr, _values)
		End If

		dictionary = New TableParser(_reader2, subHdr)
		dictionary.Parse()

		dic = New Dictionary(Of Integer, Object)

		Dim bytes As Byte()
		Dim recordType As Integer = subHdr.GetSelectedColumn().GetTableKind()
		If recordType = 1 Then
			dic = Dict(dictionary)
		End If

		If _values.Count > 0 Then
			dic.Add(1, JoinNames(_values))
		End If

		position = subHdr.GetCheckpoint()
		If position < 0 Then
			position = subHdr.GetStartOffset()
		End If

		bytes = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(dic)

		_context.StoreBytes(bytes, position)

	End Sub

	Private Function Dict(ByVal dictionary As TableParser) As Dictionary(Of Integer, Object)

		Dim Dic As New Dictionary(Of Integer, Object)

		AddLongFieldIfAboveMinimum(Dic, 2, dictionary.GetHeader().GetHeaderLength())

		For i As Integer = 0 To dictionary.GetRecords().Count - 1
			Dim key As FieldValue = dictionary.GetRecords()(i)
			Select Case i
				Case 0
					If ValidateGuid(Dic, StringResources2.GetString(-1982252924), 3, key, False) = False Then
						Exit For
					End If
				Case 1
					If ValidateStringOrBlob(Dic, StringResources2.GetString(-1982252874), 4, key) = False Then
						Exit For
					End If
				Case 2
					If ValidateStringOrBlob(Dic, StringResources2.GetString(-1982252838), 5, key) = False Then
						Exit For
					End If
				Case 3
					If ValidateBooleanFlag(Dic, StringResources2.GetString(-1982252852), 6, key) = False Then
						Exit For
					End If
				Case 4
					If ValidateBooleanFlag(Dic, StringResources2.GetString(-1982252820), 7, key) = False Then
						Exit For
					End If
				Case 5
					If ValidateNumericRange(Dic, StringResources2.GetString(-1982320704), 8, key, False) = False Then
						Exit For
					End If
				Case Else
			End Select
		Next

		Return Dic

	End Function

End Class
