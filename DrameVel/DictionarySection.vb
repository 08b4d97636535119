Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Finds the last index frame in a section and checks it against the rule set. It then reads the
''' table row into a keyed dictionary and stores the serialized result at a checkpoint.
''' </summary>
Friend NotInheritable Class DictionarySection
  Inherits RecordValidatorBase

  Private _ruleSet As RecordGroup

  Public Sub New(reader As BinaryReader, offset As Long, size As Long, persistence As DictionaryPersistence)
    _offset2 = offset
    _size = size
    _reader2 = reader
    _context = persistence
    _values = New List(Of String)
  End Sub

  Public Overrides Sub Parse()
    ' The rule set must be built before ReadSection, because the frame is read against it.
    _context.SetKind(GetState())
    BuildRuleSet()
    ReadSection()
  End Sub

  Private Sub BuildRuleSet()
    _ruleSet = New RecordGroup(ToString())
    _ruleSet.AddItem(New BaseTableSchema())
    _ruleSet.AddItem(New MainTableSchema2())
  End Sub

  Private Sub ReadSection()
    Dim indexSet As New OffsetScanner(_reader2, _offset2, 12)
    Dim indexFrame As SectionReader2
    Dim result As Dictionary(Of Integer, Object)
    Dim parser As TableParser
    Dim checkpoint As Long
    Dim tableKind As Integer
    ' Only the last offset found is used; earlier matches are ignored.
    Dim indexOffset As Long = indexSet.FindLastOffset(4)
    indexFrame = New SectionReader2(_reader2, indexOffset)
    indexFrame.ReadSection(_ruleSet)
    ' An invalid frame marks the section invalid, and nothing is stored.
    If Not indexFrame.GetIsValid() Then
      ErrorReporter2.CheckSection(indexFrame)
      _isValid = False
      Return
    End If
    If indexFrame.HasMoreData() Then
      AppendFormattedMessage(indexFrame, _values)
    End If
    parser = New TableParser(_reader2, indexFrame)
    parser.Parse()
    result = New Dictionary(Of Integer, Object)
    tableKind = indexFrame.GetSelectedColumn().GetTableKind()
    ' Any table kind other than 1 or 2 leaves the result empty, so the sort-key check below
    ' rejects the section.
    Select Case tableKind
      Case 1
        result = ReadVersion1(parser)
      Case 2
        result = ReadVersion2(parser)
    End Select
    ' A validator returning False ends reading, so if the sort-key field or any field before it
    ' failed, the row is dropped.
    If result Is Nothing OrElse Not result.ContainsKey(indexFrame.GetSelectedColumn().GetSortKey()) Then
      ErrorReporter2.ReportError(Of ErrorCode)(result, indexFrame.GetSelectedColumn().GetSortKey())
      _isValid = False
      Return
    End If
    If _values.Count > 0 Then
      ' Key 1 cannot clash here, because the readers only produce keys 2 to 14.
      result.Add(1, JoinNames(_values))
    End If
    checkpoint = indexFrame.GetCheckpoint()
    ' A negative checkpoint means none was recorded, so the frame's start offset is used instead.
    If checkpoint < 0L Then
      checkpoint = indexFrame.GetStartOffset()
    End If
    Dim data As Byte() = DictionarySerializer.Serialize(result)
    _context.StoreBytes(data, checkpoint)
  End Sub

  ''' <summary>
  ''' Record indexes 0 to 11 map to keys 3 to 14. The first failing validator stops the loop, so
  ''' every later key is missing, and records past index 11 are ignored.
  ''' </summary>
  Private Function ReadVersion1(parser As TableParser) As Dictionary(Of Integer, Object)
    Dim result As New Dictionary(Of Integer, Object)
    AddLongFieldIfAboveMinimum(result, 2, parser.GetHeader().GetHeaderLength())
    For index As Integer = 0 To parser.GetRecords().Count - 1
      Dim field As FieldValue = parser.GetRecords()(index)
      Select Case index
        Case 0
          If Not ValidateUriString(result, StringResources2.GetString(-1982320734), 3, field, False) Then Exit For
        Case 1
          If Not ValidateNonNegative(result, StringResources2.GetString(-1982320676), 4, field) Then Exit For
        Case 2
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982324142), 5, field) Then Exit For
        Case 3
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328864), 6, field) Then Exit For
        Case 4
          If Not ValidateTimestampField(result, StringResources2.GetString(-1982329071), 7, field) Then Exit For
        Case 5
          If Not ValidateNonNegative(result, StringResources2.GetString(-1982329031), 8, field) Then Exit For
        Case 6
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982329048), 9, field) Then Exit For
        Case 7
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982329008), 10, field) Then Exit For
        Case 8
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328968), 11, field) Then Exit For
        Case 9
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328969), 12, field) Then Exit For
        Case 10
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328985), 13, field) Then Exit For
        Case 11
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982329707), 14, field) Then Exit For
      End Select
    Next
    Return result
  End Function

  ''' <summary>
  ''' This is version 1 without the index-7 column. Indexes 7 to 10 map to keys 11 to 14, so key 10
  ''' is never produced.
  ''' </summary>
  Private Function ReadVersion2(parser As TableParser) As Dictionary(Of Integer, Object)
    Dim result As New Dictionary(Of Integer, Object)
    AddLongFieldIfAboveMinimum(result, 2, parser.GetHeader().GetHeaderLength())
    For index As Integer = 0 To parser.GetRecords().Count - 1
      Dim field As FieldValue = parser.GetRecords()(index)
      Select Case index
        Case 0
          If Not ValidateUriString(result, StringResources2.GetString(-1982320734), 3, field, False) Then Exit For
        Case 1
          If Not ValidateNonNegative(result, StringResources2.GetString(-1982320676), 4, field) Then Exit For
        Case 2
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982324142), 5, field) Then Exit For
        Case 3
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328864), 6, field) Then Exit For
        Case 4
          If Not ValidateTimestampField(result, StringResources2.GetString(-1982329071), 7, field) Then Exit For
        Case 5
          If Not ValidateNonNegative(result, StringResources2.GetString(-1982329031), 8, field) Then Exit For
        Case 6
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982329048), 9, field) Then Exit For
        Case 7
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328968), 11, field) Then Exit For
        Case 8
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328969), 12, field) Then Exit For
        Case 9
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982328985), 13, field) Then Exit For
        Case 10
          If Not ValidateStringOrBlob(result, StringResources2.GetString(-1982329707), 14, field) Then Exit For
      End Select
    Next
    Return result
  End Function
End Class
