' Turns one table section of a binary store into a keyed dictionary that is serialized and saved.
' DictionaryRecordWriter finds the section, lets TableParser split it into fields, and walks the
' fields by position, passing each one to a check from RecordValidatorBase. Each check either adds
' the raw or re-encoded value under its column key or leaves the key out. Most failures also
' append a formatted message to the shared _values list. Those messages are joined into key 1 of
' the same dictionary before it is stored at the section's checkpoint, so all of them must be
' collected before that join.
Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization

#Region " Parsers "

''' <summary>
''' Shared field checks. Each takes the target dictionary, a label used only in messages, the column
''' key and the field, and on success adds the value under that key and returns True. Dictionary.Add
''' throws on a repeated key, so each column key may be passed only once per dictionary.
''' </summary>
Friend MustInherit Class RecordValidatorBase
	Inherits RecordReader

	''' <summary>
	''' Upper bounds for timestamps, two years from now.
	''' </summary>
	Private ReadOnly _maxGoogleTime As Long
	Private ReadOnly _maxUnixMicroseconds As Long
	Private ReadOnly _maxUnixMilliseconds As Long
	Private ReadOnly _maxUnixSeconds As Long
	Private ReadOnly _maxMacAbsolute As Long

	''' <summary>
	''' The caps are fixed when the instance is created, so checks compare against now plus two
	''' years as of construction, not as of each call.
	''' </summary>
	Protected Sub New()
		_maxGoogleTime = DateConverter.ToGoogleTime(DateTime.Now.AddYears(2))
		_maxUnixMicroseconds = DateConverter.ToUnixMicroSeconds(DateTime.Now.AddYears(2))
		_maxUnixMilliseconds = DateConverter.ToUnixMilliSeconds(DateTime.Now.AddYears(2))
		_maxUnixSeconds = DateConverter.ToUnixSeconds(DateTime.Now.AddYears(2))
		_maxMacAbsolute = DateConverter.ToMacAbsolute(DateTime.Now.AddYears(2))
	End Sub

	''' <summary>
	''' Checks that the value is 0 or 1.
	''' </summary>
	Protected Function ValidateBooleanFlag(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		' CLng throws when the raw value cannot be converted, so a non-numeric field raises an
		' exception rather than returning False.
		Dim value As Long = CLng(field.GetRawValue())
		' Example: 1 is stored as it is, while 2 or -1 adds message 05 with the label and leaves
		' the column out.
		If value < 0 OrElse value > 1 Then
			_values.Add(String.Format(ErrorMessages.GetMessage05(), label))
			Return False
		Else
			dict.Add(column, field.GetRawValue())
			Return True
		End If
	End Function

	Protected Sub AppendFormattedMessage(ByVal section As SectionReader2, ByRef messages As List(Of String))
		' Puts the section's total size and data offset into one message; ProcessSection calls it
		' when a section has data left over.
		messages.Add(String.Format(ErrorMessages.GetMessage01(), section.GetTotalSize(), section.GetDataOffset()))
	End Sub

	''' <summary>
	''' Checks that the value is a plausible timestamp.
	''' </summary>
	Protected Function ValidateTimestampField(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		Dim value As Long = CLng(field.GetRawValue())
		' Zero is accepted but not stored, so the column is simply absent from the dictionary.
		If value = 0 Then
			Return True
		End If

		' Values that TimestampUtils classes as Windows file time or Mac absolute time pass with
		' no range check; anything else goes on to the sentinel and magnitude checks below.
		Select Case TimestampUtils.IdentifyAlgorithm(value)
			Case TimestampAlgorithm.WindowsFileTime
				dict.Add(column, field.GetRawValue())
				Return True
			Case TimestampAlgorithm.MacAbsoluteTime
				dict.Add(column, field.GetRawValue())
				Return True
		End Select

		' Sentinel values are kept even though they would fail the range checks that follow.
		If IsFileTimeSentinel(value) Then
			dict.Add(column, field.GetRawValue())
			Return True
		End If

		' Magnitude picks the scale: anything above Integer.MaxValue (2147483647) is checked
		' against the large-unit floor and _maxGoogleTime, and everything else against the seconds
		' floor and _maxUnixSeconds. Negative values land in the second branch and fail its floor.
		If value > Integer.MaxValue Then
			If value < 12864700800000000L Then
				' Column 33 allows exactly 86400000000 below the large-unit floor; any other value
				' under 12864700800000000 is rejected with message 04.
				If column = 33 AndAlso value = 86400000000L Then
					dict.Add(column, field.GetRawValue())
					Return True
				End If
				_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
				Return False
			End If
			' Column 7 has no upper cap in either branch, so future values pass only there.
			If column <> 7 AndAlso value > _maxGoogleTime Then
				_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
				Return False
			End If
		Else
			If value < 1220227200L Then
				_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
				Return False
			End If
			If column <> 7 AndAlso value > _maxUnixSeconds Then
				_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
				Return False
			End If
		End If

		dict.Add(column, field.GetRawValue())
		Return True
	End Function

	''' <summary>
	''' Accepts Long.MaxValue and the 1001 values from 11644473600000000 through 11644473600001000
	''' inclusive.
	''' </summary>
	Private Function IsFileTimeSentinel(ByVal value As Long) As Boolean
		If value = Long.MaxValue Then
			Return True
		ElseIf value >= 11644473600000000L AndAlso value <= 11644473600001000L Then
			Return True
		Else
			Return False
		End If
	End Function

	Protected Function ValidateUnixSeconds(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		Dim value As Long = CLng(field.GetRawValue())
		' Inclusive range; values outside it return False without adding a message, unlike the
		' checks that report through _values.
		If value < -50491123200L OrElse value > 265046774400L Then
			Return False
		Else
			dict.Add(column, field.GetRawValue())
			Return True
		End If
	End Function

	Protected Function ValidateOptionalPrefixedString(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		Dim text As String = CStr(field.GetRawValue())
		If Not String.IsNullOrEmpty(text) Then
			' A null or empty string skips the prefix test. A non-empty string must start with the
			' resource prefix, or it is rejected without a message and not stored.
			If Not text.StartsWith(StringResources2.GetString(-1982254593)) Then
				Return False
			End If
		End If
		' The prefix only decides whether the value gets this far; the length and printability
		' rules come from ValidateStringOrBlob.
		Return ValidateStringOrBlob(dict, label, column, field)
	End Function

	Protected Function ValidateNumber(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		' No range is applied: any value CDbl accepts is stored raw and True is returned.
		Dim number As Double = CDbl(field.GetRawValue())
		dict.Add(column, field.GetRawValue())
		Return True
	End Function

	Protected Function ValidateNumericRange(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue, ByVal allowNull As Boolean) As Boolean
		Dim number As Double
		' With allowNull, a missing value passes without being stored.
		If allowNull AndAlso field.GetRawValue() Is Nothing Then
			Return True
		End If

		' Only Double and Long are converted. Any other type is logged as a warning and leaves
		' number at 0, which is below the lower bound, so the check then returns False.
		If TypeOf field.GetRawValue() Is Double OrElse TypeOf field.GetRawValue() Is Long Then
			number = CDbl(field.GetRawValue())
		Else
			Serilog.Log.Warning(Of Type, Object)(StringResources2.GetString(-1982254601), field.GetRawValue().GetType(), field.GetRawValue())
		End If

		' Inclusive bounds from 241916400 up to _maxMacAbsolute; a failure adds no message and
		' leaves the column out.
		If number < 241916400.0 OrElse number > _maxMacAbsolute Then
			Return False
		Else
			dict.Add(column, field.GetRawValue())
			Return True
		End If
	End Function

	Protected Function ValidateGuid(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue, ByVal allowEmpty As Boolean) As Boolean
		Dim text As String = CStr(field.GetRawValue())
		' With allowEmpty, null or empty text is stored as it is. Otherwise Guid.TryParse must
		' succeed, or the column is left out without a message.
		If allowEmpty AndAlso String.IsNullOrEmpty(text) Then
			dict.Add(column, field.GetRawValue())
			Return True
		End If

		Dim parsed As Guid = Guid.Empty
		If Not Guid.TryParse(text, parsed) Then
			Return False
		Else
			dict.Add(column, field.GetRawValue())
			Return True
		End If
	End Function

	''' <summary>
	''' field is ByRef so that the null marking below reaches the caller's FieldValue.
	''' </summary>
	Protected Function ValidateUtf8Length(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByRef field As FieldValue, ByVal minimumLength As Integer) As Boolean
		Dim text As String = CStr(field.GetRawValue())
		Dim encoded As New EncodedText(text, Encoding.UTF8)
		' Too few UTF-8 bytes marks the field null and returns False without storing or reporting.
		' Example: with minimumLength 4, the text "ab" gives 2 bytes, so the field becomes null.
		If encoded.GetByteCount() < minimumLength Then
			field.SetIsNull(True)
			Return False
		ElseIf field.NeedsLengthCheck() AndAlso encoded.HasUnreadChars() Then
			_values.Add(String.Format(ErrorMessages.GetMessage07(), label, field.GetValueType().GetName(), encoded.GetByteCount()))
			dict.Add(column, encoded.GetText())
			Return False
		ElseIf field.NeedsLengthCheck() Then
			_values.Add(String.Format(ErrorMessages.GetMessage06(), label, field.GetValueType().GetName(), encoded.GetByteCount()))
			dict.Add(column, encoded.GetText())
			Return False
		ElseIf encoded.HasUnreadChars() Then
			_values.Add(String.Format(ErrorMessages.GetMessage03(), label, field.GetValueType().GetName(), encoded.GetByteCount()))
			dict.Add(column, encoded.GetText())
			Return False
		Else
			dict.Add(column, encoded.GetText())
			Return True
		End If
	End Function

	Protected Function ValidateNonNegative(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		' Zero is accepted; only negative values add message 05 and are left out.
		If CLng(field.GetRawValue()) < 0 Then
			_values.Add(String.Format(ErrorMessages.GetMessage05(), label))
			Return False
		Else
			dict.Add(column, field.GetRawValue())
			Return True
		End If
	End Function

	Protected Function ValidateTimestampResolution(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue, ByVal resolution As TimestampResolution) As Boolean
		Dim value As Long = CLng(field.GetRawValue())
		' Zero passes without being stored, as in ValidateTimestampField.
		If value = 0 Then
			Return True
		End If

		TimestampUtils.GetUnixResolution(value)
		Select Case resolution
			Case TimestampResolution.Seconds
				' Column 10 gets only the lower bound, so future seconds values pass there; other
				' seconds columns are also capped at _maxUnixSeconds.
				If column = 10 Then
					If value < 1030838400L Then
						_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
						GlobalFlag.GetFlag()
						Return False
					End If
					dict.Add(column, field.GetRawValue())
					Return True
				End If
				If value < 1030838400L OrElse value > _maxUnixSeconds Then
					_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
					GlobalFlag.GetFlag()
					Return False
				End If
			Case TimestampResolution.Milliseconds
				' The same floor scaled by 1000: 1030838400 seconds becomes 1030838400000
				' milliseconds, and 1030838400000000 microseconds in the next case.
				If value < 1030838400000L OrElse value > _maxUnixMilliseconds Then
					_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
					GlobalFlag.GetFlag()
					Return False
				End If
			Case TimestampResolution.Microseconds
				If value < 1030838400000000L OrElse value > _maxUnixMicroseconds Then
					_values.Add(String.Format(ErrorMessages.GetMessage04(), label))
					GlobalFlag.GetFlag()
					Return False
				End If
		End Select

		' A resolution outside the three cases skips every range check and is stored.
		dict.Add(column, field.GetRawValue())
		Return True
	End Function

	Protected Sub AppendRecordErrors(ByVal parser As TableParser, ByRef messages As List(Of String))
		' Reports the trailer value only when the header says more data follows and that value is
		' positive.
		If parser.GetHeader().HasMoreData() AndAlso parser.GetTrailerValue() > 0 Then
			messages.Add(String.Format(ErrorMessages.GetMessage10(), parser.GetTrailerValue()))
		End If
	End Sub

	Protected Sub AddIntEntry(ByVal dict As Dictionary(Of Integer, Object), ByVal key As Integer, ByVal value As Integer)
		dict.Add(key, value)
	End Sub

	Protected Sub AddLongFieldIfAboveMinimum(ByVal dict As Dictionary(Of Integer, Object), ByVal key As Integer, ByVal value As Long)
		' Strictly greater than -4: -3 is stored, while -4 and below are dropped without a
		' message.
		If value > -4 Then
			dict.Add(key, value)
		End If
	End Sub

	Protected Function ValidateLongRange(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue, ByVal minimum As Long, ByVal maximum As Long) As Boolean
		Dim value As Long = CLng(field.GetRawValue())
		' Both bounds are inclusive; outside them message 05 is added and nothing is stored.
		If value < minimum OrElse value > maximum Then
			_values.Add(String.Format(ErrorMessages.GetMessage05(), label))
			Return False
		Else
			dict.Add(column, field.GetRawValue())
			Return True
		End If
	End Function

	Protected Function ValidateStringOrBlob(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		' The field's serial type picks the rule: blobs get only the length test, strings get the
		' length and printability tests, and other types are stored unchecked.
		Select Case field.GetValueType().GetSerialType()
			Case SerialType.Blob
				' A blob that fails the length test is still stored, but False is returned after
				' message 06.
				If field.NeedsLengthCheck() Then
					_values.Add(String.Format(ErrorMessages.GetMessage06(), label, field.GetValueType().GetName(), field.GetLength()))
					dict.Add(column, field.GetRawValue())
					Return False
				End If
				dict.Add(column, field.GetRawValue())
				Return True
			Case SerialType.String
				Dim text As String = CStr(field.GetRawValue())
				Dim hasNonPrintable As Boolean = StringExtension.ContainsNonPrintableChars(text, text)
				' Precedence: both problems give message 07 with the UTF-8 byte count, the length
				' flag alone gives 06 with the field's own length, and non-printable text alone
				' gives 03. Every branch stores the text.
				If field.NeedsLengthCheck() AndAlso hasNonPrintable Then
					Dim byteCount As Integer = Encoding.UTF8.GetByteCount(text)
					_values.Add(String.Format(ErrorMessages.GetMessage07(), label, field.GetValueType().GetName(), byteCount))
					dict.Add(column, text)
					Return False
				End If
				If field.NeedsLengthCheck() Then
					_values.Add(String.Format(ErrorMessages.GetMessage06(), label, field.GetValueType().GetName(), field.GetLength()))
					dict.Add(column, text)
					Return False
				End If
				If hasNonPrintable Then
					Dim byteCount As Integer = Encoding.UTF8.GetByteCount(text)
					_values.Add(String.Format(ErrorMessages.GetMessage03(), label, field.GetValueType().GetName(), byteCount))
					dict.Add(column, text)
					Return False
				End If
				dict.Add(column, text)
				Return True
			Case Else
				dict.Add(column, field.GetRawValue())
				Return True
		End Select
	End Function

	Protected Function ValidateUriString(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByRef field As FieldValue, ByVal allowEmpty As Boolean) As Boolean
		Dim text As String = CStr(field.GetRawValue())
		' Empty text is allowed only with allowEmpty. Otherwise the text must parse as an absolute
		' URI, so a relative path such as a/b is rejected without a message and not stored.
		If allowEmpty AndAlso String.IsNullOrEmpty(text) Then
			dict.Add(column, text)
			Return True
		End If

		Dim parsedUri As Uri = Nothing
		If Not Uri.TryCreate(text, UriKind.Absolute, parsedUri) Then
			Return False
		End If

		' After the URI test, the same length and unread-character ladder as ValidateUtf8Length
		' applies, without a minimum length.
		Dim encoded As New EncodedText(text, Encoding.UTF8)
		If field.NeedsLengthCheck() AndAlso encoded.HasUnreadChars() Then
			_values.Add(String.Format(ErrorMessages.GetMessage07(), label, field.GetValueType().GetName(), encoded.GetByteCount()))
			dict.Add(column, encoded.GetText())
			Return False
		ElseIf field.NeedsLengthCheck() Then
			_values.Add(String.Format(ErrorMessages.GetMessage06(), label, field.GetValueType().GetName(), encoded.GetByteCount()))
			dict.Add(column, encoded.GetText())
			Return False
		ElseIf encoded.HasUnreadChars() Then
			_values.Add(String.Format(ErrorMessages.GetMessage03(), label, field.GetValueType().GetName(), encoded.GetByteCount()))
			dict.Add(column, encoded.GetText())
			Return False
		Else
			dict.Add(column, encoded.GetText())
			Return True
		End If
	End Function

	Protected Function ValidateStringByteLength(ByVal dict As Dictionary(Of Integer, Object), ByVal label As String, ByVal column As Integer, ByVal field As FieldValue) As Boolean
		' Non-string fields fail with no message and no entry. Strings fail only on the length
		' flag, which still stores the text and reports message 07.
		If field.GetValueType().GetSerialType() <> SerialType.String Then
			Return False
		Else
			Dim text As String = CStr(field.GetRawValue())
			If field.NeedsLengthCheck() Then
				Dim byteCount As Integer = Encoding.UTF8.GetByteCount(text)
				_values.Add(String.Format(ErrorMessages.GetMessage07(), label, field.GetValueType().GetName(), byteCount))
				dict.Add(column, text)
				Return False
			Else
				dict.Add(column, text)
				Return True
			End If
		End If
	End Function
End Class

''' <summary>
''' Reads one section from the binary stream and writes its checked record to the persistence
''' context. Construct it with the reader, section offset, size and context, then call Parse.
''' </summary>
Friend NotInheritable Class DictionaryRecordWriter
	Inherits RecordValidatorBase

	Private _group As RecordGroup

	''' <summary>
	''' Fills the base reader's fields. _values starts empty, so only messages from this instance's
	''' checks are joined later.
	''' </summary>
	Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
		_offset2 = offset
		_size = size
		_reader2 = reader
		_context = persistence
		_values = New List(Of String)()
	End Sub

	Public Overrides Sub Parse()
		' The kind is set before reading. The group must exist before ProcessSection, which hands
		' it to SectionReader2.ReadSection.
		_context.SetKind(GetState())
		InitializeGroup()
		ProcessSection()
	End Sub

	Private Sub InitializeGroup()
		' The group is named from this instance's ToString and seeded with one ValueTemplate.
		_group = New RecordGroup(ToString())
		_group.AddItem(New ValueTemplate())
	End Sub

	Private Sub ProcessSection()
		Dim scanner As New OffsetScanner(_reader2, _offset2, 14)
		Dim section As SectionReader2
		Dim record As Dictionary(Of Integer, Object)
		Dim checkpoint As Long
		Dim parser As TableParser

		' The section starts at the last offset the scanner finds, not the first.
		Dim sectionOffset As Long = scanner.FindLastOffset(6)
		section = New SectionReader2(_reader2, sectionOffset, True)
		section.ReadSection(_group)
		' An unreadable section is reported and marks the reader invalid; nothing is stored.
		If Not section.GetIsValid() Then
			ErrorReporter2.CheckSection(section)
			_isValid = False
			Return
		End If
		' Leftover data is only noted in the message list, and parsing continues.
		If section.HasMoreData() Then
			AppendFormattedMessage(section, _values)
		End If

		parser = New TableParser(_reader2, section)
		parser.Parse()

		record = New Dictionary(Of Integer, Object)
		Dim payload() As Byte
		Dim kind As Integer = section.GetSelectedColumn().GetTableKind()
		' Only table kind 1 is read into fields. For any other kind the record stays empty, so the
		' sort-key test below fails and the section is reported invalid.
		If kind = 1 Then
			record = ReadRecord(parser)
		End If

		' The selected column's sort key must be among the stored keys. A check that rejected that
		' field leaves it out and so invalidates the whole record.
		If record Is Nothing OrElse Not record.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
			ErrorReporter2.ReportError(Of FieldKey2)(record, section.GetSelectedColumn().GetSortKey())
			_isValid = False
			Return
		End If

		If _values.Count > 0 Then
			' Key 1 is free because ReadRecord writes keys 2 to 34, and the messages from those
			' checks are already in _values at this point.
			record.Add(1, JoinNames(_values))
		End If

		checkpoint = section.GetCheckpoint()
		' A negative checkpoint falls back to the section's start offset as the storage position.
		If checkpoint < 0 Then
			checkpoint = section.GetStartOffset()
		End If

		' Serialize to byte array and save
		payload = DictionarySerializer.Serialize(record)
		_context.StoreBytes(payload, checkpoint)
	End Sub

	Private Function ReadRecord(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
		Dim dict As New Dictionary(Of Integer, Object)

		' Position x maps to key x + 2; for example, field 14 goes to key 16. Position 0 stores
		' the header length instead of the field's value, and fields past position 32 are ignored.
		For x As Integer = 0 To parser.GetRecords().Count - 1
			Dim field As FieldValue = parser.GetRecords()(x)

			Select Case x
				Case 0
					AddLongFieldIfAboveMinimum(dict, 2, parser.GetHeader().GetHeaderLength())
				Case 1
					' Exit Select only leaves the Select, so a failed check never stops the loop
					' and the next position is still read.
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257574), 3, field) Then
						Exit Select
					End If
				Case 2
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982302720), 4, field) Then
						Exit Select
					End If
				Case 3
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982327531), 5, field) Then
						Exit Select
					End If
				Case 4
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982324142), 6, field) Then
						Exit Select
					End If
				Case 5
					If Not ValidateUriString(dict, StringResources2.GetString(-1982320734), 7, field, True) Then
						Exit Select
					End If
				Case 6
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982327531), 8, field) Then
						Exit Select
					End If
				Case 7
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257587), 9, field) Then
						Exit Select
					End If
				Case 8
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257542), 10, field) Then
						Exit Select
					End If
				Case 9
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982321758), 11, field) Then
						Exit Select
					End If
				Case 10
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257558), 12, field) Then
						Exit Select
					End If
				Case 11
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257258), 13, field) Then
						Exit Select
					End If
				Case 12
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257224), 14, field) Then
						Exit Select
					End If
				Case 13
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257236), 15, field) Then
						Exit Select
					End If
				Case 14
					' Numeric range with nulls allowed: a missing value leaves key 16 absent
					' instead of failing.
					If Not ValidateNumericRange(dict, StringResources2.GetString(-1982320704), 16, field, True) Then
						Exit Select
					End If
				Case 15
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257191), 17, field) Then
						Exit Select
					End If
				Case 16
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257207), 18, field) Then
						Exit Select
					End If
				Case 17
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257210), 19, field) Then
						Exit Select
					End If
				Case 18
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257162), 20, field) Then
						Exit Select
					End If
				Case 19
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982302598), 21, field) Then
						Exit Select
					End If
				Case 20
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257182), 22, field) Then
						Exit Select
					End If
				Case 21
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257397), 23, field) Then
						Exit Select
					End If
				Case 22
					' The boolean flags at keys 24, 27 and 29 accept only 0 or 1.
					If Not ValidateBooleanFlag(dict, StringResources2.GetString(-1982257360), 24, field) Then
						Exit Select
					End If
				Case 23
					If Not ValidateStringOrBlob(dict, StringResources2.GetString(-1982257371), 25, field) Then
						Exit Select
					End If
				Case 24
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257314), 26, field) Then
						Exit Select
					End If
				Case 25
					If Not ValidateBooleanFlag(dict, StringResources2.GetString(-1982257339), 27, field) Then
						Exit Select
					End If
				Case 26
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257303), 28, field) Then
						Exit Select
					End If
				Case 27
					If Not ValidateBooleanFlag(dict, StringResources2.GetString(-1982258020), 29, field) Then
						Exit Select
					End If
				Case 28
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982258035), 30, field) Then
						Exit Select
					End If
				Case 29
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257995), 31, field) Then
						Exit Select
					End If
				Case 30
					If Not ValidateNumericRange(dict, StringResources2.GetString(-1982257953), 32, field, True) Then
						Exit Select
					End If
				Case 31
					If Not ValidateNonNegative(dict, StringResources2.GetString(-1982257983), 33, field) Then
						Exit Select
					End If
				Case 32
					' The result of this last check is not tested, since nothing follows it in the
					' loop body.
					ValidateNonNegative(dict, StringResources2.GetString(-1982257941), 34, field)
			End Select
		Next

		Return dict
	End Function
End Class

#End Region
