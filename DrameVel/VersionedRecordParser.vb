Imports System.IO

Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads one record at the given offset and matches it against three table layouts. It then checks
''' the fields of the matched layout and stores them as a serialized dictionary keyed by field
''' number.
''' </summary>
Friend NotInheritable Class VersionedRecordParser
  Inherits RecordValidatorBase

  Private _group As RecordGroup
  Private _targetShortened As Boolean

  Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal context As DictionaryPersistence)
    _targetShortened = False
    _offset2 = offset
    _size = size
    _reader2 = reader
    _context = context
    _values = New List(Of String)
  End Sub

  ''' <summary>
  ''' The order matters because ReadRecord reads through _group, which InitGroup creates.
  ''' </summary>
  Public Overrides Sub Parse()
    _context.SetKind(GetState())
    InitGroup()
    ReadRecord()
  End Sub

  Private Sub InitGroup()
    _group = New RecordGroup(ToString())
    _group.AddItem(New ModuleTableSchema())
    _group.AddItem(New TableSchema())
    _group.AddItem(New BlobTableSchema())
  End Sub

  Private Sub ReadRecord()
    Dim section As SectionReader2
    Dim values As Dictionary(Of Integer, Object)
    Dim parser As TableParser
    Dim storeOffset As Long
    Dim startOffset As Long = _offset2

    section = New SectionReader2(_reader2, startOffset)
    section.ReadSection(_group)

    If Not section.GetIsValid() Then
      ErrorReporter2.CheckSection(section)
      _isValid = False
      Return
    End If

    If section.HasMoreData() Then
      AppendFormattedMessage(section, _values)
    End If

    parser = New TableParser(_reader2, section)
    parser.Parse()

    values = New Dictionary(Of Integer, Object)

    Select Case section.GetSelectedColumn().GetTableKind()
      Case 1
        values = ReadFirstKind(parser)
      Case 2
        values = ReadSecondKind(parser)
      Case 3
        values = ReadThirdKind(parser)
    End Select

    ' A table kind other than 1 to 3 leaves the dictionary empty. That fails this sort-key check,
    ' so nothing is stored.
    If values Is Nothing OrElse Not values.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
      ErrorReporter2.ReportError(Of ErrorCode3)(values, section.GetSelectedColumn().GetSortKey())
      _isValid = False
      Return
    End If

    If _values.Count > 0 Then
      ' Key 1 holds the joined messages. The kind readers here pass keys 2 and up, which leaves
      ' key 1 free.
      values.Add(1, JoinNames(_values))
    End If

    storeOffset = section.GetCheckpoint()
    ' A negative checkpoint means none was found, so the record is stored at the section's start
    ' instead.
    If storeOffset < 0L Then
      storeOffset = section.GetStartOffset()
    End If

    Dim data As Byte() = DictionarySerializer.Serialize(values)
    _context.StoreBytes(data, storeOffset)
  End Sub

  Private Function ReadFirstKind(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
    Dim field As FieldValue
    Dim values As New Dictionary(Of Integer, Object)
    Dim record As New ResultRecord()

    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())

    Dim index As Integer
    Dim result As Dictionary(Of Integer, Object)

    For index = 0 To parser.GetRecords().Count - 1
      field = parser.GetRecords()(index)
      Select Case index
        Case 0
          record.SetLabel(CStr(field.GetRawValue()))
          ' A failed check on any of the first three text fields stops the loop. The numeric
          ' fields after them are still read when their own check fails.
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982323868), 3, field) Then Exit For
        Case 1
          record.SetSource(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982316550), 4, field) Then Exit For
        Case 2
          record.SetTarget(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327918), 5, field) Then Exit For
        Case 3
          record.SetCount(CLng(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982322216), 7, field)
        Case 4
          record.SetPosition(CLng(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982327254), 8, field)
        Case 5
          record.SetVersion(CInt(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982327932), 9, field)
      End Select
    Next

    If Not IsRecordConsistent(record) Then
      result = Nothing
    Else
      If _targetShortened Then
        ' Remove comes before Add so the trimmed target replaces key 5 whether or not a value was
        ' already stored there.
        values.Remove(5)
        values.Add(5, record.GetTarget())
        _values.Add(ErrorMessages.GetMessage12())
      End If
      result = values
    End If

    Return result
  End Function

  Private Function ReadSecondKind(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
    Dim values As New Dictionary(Of Integer, Object)
    Dim field As FieldValue
    Dim record As New ResultRecord()
    Dim index As Integer
    Dim result As Dictionary(Of Integer, Object)

    For index = 0 To parser.GetRecords().Count - 1
      field = parser.GetRecords()(index)
      Select Case index
        Case 0
          record.SetLabel(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982323868), 3, field) Then Exit For
        Case 1
          record.SetSource(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982316550), 4, field) Then Exit For
        Case 2
          record.SetTarget(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327918), 5, field) Then Exit For
        Case 3
          ' At index 3 this kind stores the header length under key 6 instead of the field value,
          ' and only when it is not -1. This kind writes no key 2 entry.
          If parser.GetHeader().GetHeaderLength() <> -1L Then
            values.Add(6, parser.GetHeader().GetHeaderLength())
          End If
        Case 4
          record.SetVersion(CInt(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982327932), 9, field)
      End Select
    Next

    If Not IsRecordConsistent(record) Then
      result = Nothing
    Else
      If _targetShortened Then
        values.Remove(5)
        values.Add(5, record.GetTarget())
        _values.Add(ErrorMessages.GetMessage12())
      End If
      result = values
    End If

    Return result
  End Function

  ''' <summary>
  ''' Unlike the other two kinds, this one skips the source/target check and never returns Nothing.
  ''' </summary>
  Private Function ReadThirdKind(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
    Dim field As FieldValue
    Dim values As New Dictionary(Of Integer, Object)
    Dim record As New ResultRecord()

    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())

    Dim index As Integer
    For index = 0 To parser.GetRecords().Count - 1
      field = parser.GetRecords()(index)
      Select Case index
        Case 0
          record.SetKey(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320865), 10, field) Then Exit For
        Case 1
          record.SetLabel(CStr(field.GetRawValue()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982323868), 3, field) Then Exit For
        Case 2
          ' DirectCast needs the raw value to be a byte array or Nothing; any other type throws.
          record.SetPayload(DirectCast(field.GetRawValue(), Byte()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982316550), 11, field) Then Exit For
        Case 3
          record.SetSignature(DirectCast(field.GetRawValue(), Byte()))
          If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327918), 12, field) Then Exit For
        Case 4
          record.SetCount(CLng(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982322216), 7, field)
        Case 5
          record.SetPosition(CLng(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982327254), 8, field)
        Case 6
          record.SetVersion(CInt(field.GetRawValue()))
          ValidateStringOrBlob(values, StringResources2.GetString(-1982327932), 9, field)
      End Select
    Next

    Return values
  End Function

  ''' <summary>
  ''' A source or target of Nothing becomes an empty string. An empty source fails, while an empty
  ''' target or a case-insensitive match passes. Otherwise the target is cut to its common prefix
  ''' with the source and passes if at least one character matched.
  ''' </summary>
  Private Function IsRecordConsistent(ByVal record As ResultRecord) As Boolean
    If String.IsNullOrEmpty(record.GetSource()) Then
      record.SetSource(String.Empty)
    End If
    If String.IsNullOrEmpty(record.GetTarget()) Then
      record.SetTarget(String.Empty)
    End If

    GlobalFlag.GetFlag()

    Dim result As Boolean
    If String.IsNullOrEmpty(record.GetSource()) Then
      result = False
    ElseIf String.IsNullOrEmpty(record.GetTarget()) Then
      result = True
    ElseIf Not String.Equals(record.GetSource(), record.GetTarget(), StringComparison.OrdinalIgnoreCase) Then
      Dim target As String = record.GetTarget()
      Dim matched As Boolean = TrimToCommonPrefix(record.GetSource(), target)
      record.SetTarget(target)
      If matched Then
        result = True
      Else
        result = False
      End If
    Else
      result = True
    End If

    Return result
  End Function

  ''' <summary>
  ''' The target is compared as it stands against the lower-cased source, so an upper-case letter in
  ''' the target ends the match. Example: with source "Data.bin" and target "data.b", six characters
  ''' match, the target stays "data.b", and since 6 &lt; 8 the shortened flag is set. With target
  ''' "dAta" the match stops at index 1 and the target becomes "d".
  ''' </summary>
  Private Function TrimToCommonPrefix(ByVal source As String, ByRef target As String) As Boolean
    Dim index As Integer
    Dim sourceLength As Integer
    Dim targetLength As Integer = target.Length
    sourceLength = source.Length

    Dim limit As Integer = 0
    If targetLength > sourceLength Then
      limit = sourceLength
    ElseIf targetLength <= sourceLength Then
      limit = targetLength
    End If

    Dim result As Boolean
    ' If the loop runs to the end, index equals limit, which is the shorter of the two lengths.
    For index = 0 To limit - 1
      If target(index) <> source.ToLowerInvariant()(index) Then
        Exit For
      End If
    Next

    If index > 0 Then
      target = target.Substring(0, index)
      If index < sourceLength Then
        _targetShortened = True
      End If
      result = True
    Else
      result = False
    End If

    Return result
  End Function

End Class
