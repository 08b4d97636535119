Imports System.IO

Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Single-layout counterpart of VersionedRecordParser. It has no sort-key check, so a table kind
''' other than 1 stores an empty dictionary plus any messages.
''' </summary>
Friend NotInheritable Class SimpleRecordParser
  Inherits RecordValidatorBase

  Private _group As RecordGroup

  Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal context As DictionaryPersistence)
    _offset2 = offset
    _size = size
    _reader2 = reader
    _context = context
    _values = New List(Of String)
  End Sub

  Public Overrides Sub Parse()
    _context.SetKind(GetState())
    InitGroup()
    ReadRecord()
  End Sub

  Private Sub InitGroup()
    _group = New RecordGroup(ToString())
    _group.AddItem(New SchemaTableB())
  End Sub

  Private Sub ReadRecord()
    Dim section As SectionReader2
    Dim values As Dictionary(Of Integer, Object)
    Dim storeOffset As Long
    Dim parser As TableParser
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

    Dim data As Byte()
    Select Case section.GetSelectedColumn().GetTableKind()
      Case 1
        values = ReadNameRecord(parser)
    End Select

    ' Only ReadNameRecord returns Nothing, when the name check rejects the record. In that case
    ' nothing is reported and nothing is stored.
    If values Is Nothing Then
      _isValid = False
      Return
    End If

    If _values.Count > 0 Then
      values.Add(1, JoinNames(_values))
    End If

    storeOffset = section.GetCheckpoint()
    If storeOffset < 0L Then
      storeOffset = section.GetStartOffset()
    End If

    data = DictionarySerializer.Serialize(values)
    _context.StoreBytes(data, storeOffset)
  End Sub

  Private Function ReadNameRecord(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
    Dim validator As New NameVariantValidator(parser)
    Dim values As Dictionary(Of Integer, Object)
    Dim field As FieldValue
    Dim index As Integer
    Dim result As Dictionary(Of Integer, Object)

    ' A status of None or Invalid rejects the record. Any other status, including Truncated, is
    ' read.
    If validator.GetStatus() = RecordFormat.None OrElse validator.GetStatus() = RecordFormat.Invalid Then
      result = Nothing
    Else
      values = New Dictionary(Of Integer, Object)
      AddLongFieldIfAboveMinimum(values, 7, parser.GetHeader().GetHeaderLength())

      For index = 0 To parser.GetRecords().Count - 1
        field = parser.GetRecords()(index)
        Select Case index
          Case 0
            ' A failed check on either of the first two fields does not stop the loop.
            ValidateStringOrBlob(values, StringResources2.GetString(-1982321577), 3, field)
          Case 1
            ValidateStringOrBlob(values, StringResources2.GetString(-1982321594), 4, field)
          Case 2
            ' The case style decides the keys. Alternate stores fields 2 and 3 under keys 6 and 8,
            ' otherwise under 5 and 6, so no key is written twice.
            If validator.GetCaseStyle() = CaseStyle.Alternate Then
              If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982321547), 6, field) Then Exit For
            Else
              If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982321554), 5, field) Then Exit For
            End If
          Case 3
            ' The common prefix and its length replace the field before the check, so the repaired
            ' value is what gets stored. A message then names the affected columns.
            If validator.GetStatus() = RecordFormat.Truncated Then
              field.SetRawValue(validator.GetCommonPrefix())
              field.SetLength(validator.GetCommonPrefix().Length)
            End If

            If validator.GetCaseStyle() = CaseStyle.Alternate Then
              If validator.GetStatus() = RecordFormat.Truncated Then
                _values.Add(String.Format(ErrorMessages.GetMessage11(), StringResources2.GetString(-1982321263), StringResources2.GetString(-1982321547)))
              End If
              If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982321263), 8, field) Then Exit For
            Else
              If validator.GetStatus() = RecordFormat.Truncated Then
                _values.Add(String.Format(ErrorMessages.GetMessage11(), StringResources2.GetString(-1982321547), StringResources2.GetString(-1982321554)))
              End If
              If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982321547), 6, field) Then Exit For
            End If
        End Select
      Next

      result = values
    End If

    Return result
  End Function

End Class
