' Validates one record at a stored offset and saves it as a serialized dictionary. Parse sets the
' context kind and builds the rule group that SectionReader2 needs. ReadRecord then reads and
' checks the section, parses its table, collects validated fields and hands the serialized bytes
' to the persistence context at the section's checkpoint. Any failed check sets _isValid to False
' and stores nothing.
Imports System.IO
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class MetadataWriterOperation
    Inherits RecordValidatorBase

    Private _group As RecordGroup

    Public Sub New(reader As BinaryReader, offset As Long, size As Long, persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
        _values = New List(Of String)
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ' CreateGroup must run before ReadRecord, which passes _group to ReadSection.
        CreateGroup()
        ReadRecord()
    End Sub

    Private Sub CreateGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New DefaultRuleSet())
    End Sub

    Private Sub ReadRecord()
        Dim section As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim checkpoint As Long
        Dim parser As TableParser
        Dim offset As Long = _offset2
        section = New SectionReader2(_reader2, offset)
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
        Dim tableKind As Integer = section.GetSelectedColumn().GetTableKind()
        ' For any other table kind, values stays empty, so the sort-key check below always fails.
        If tableKind = 1 Then
            values = ReadFields(parser)
        End If
        If values Is Nothing OrElse Not values.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of InvalidRecordError)(values, section.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If
        ' ReadFields never uses key 1, so this Add cannot collide with a field.
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If
        checkpoint = section.GetCheckpoint()
        If checkpoint < 0L Then
            checkpoint = section.GetStartOffset()
        End If
        data = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    Private Function ReadFields(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)
        ' Records are matched by position: index 0 adds the header length under key 2, indices 1
        ' to 8 are checked into keys 3 to 10, and later records are ignored. The first failed
        ' check exits the loop; e.g. a failure at index 2 means keys 5 to 10 are never added.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    ' Indices 1 to 3 are checked under the names of ExtendedTableSchema2's
                    ' eleventh, second and third columns.
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320865), 3, field) Then Exit For
                Case 2
                    If Not ValidateUriString(values, StringResources2.GetString(-1982320734), 4, field, False) Then Exit For
                Case 3
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982324142), 5, field) Then Exit For
                Case 4
                    ' Both timestamp fields are checked at microsecond resolution.
                    If Not ValidateTimestampResolution(values, StringResources2.GetString(-1982303550), 6, field, TimestampResolution.Microseconds) Then Exit For
                Case 5
                    If Not ValidateTimestampResolution(values, StringResources2.GetString(-1982303558), 7, field, TimestampResolution.Microseconds) Then Exit For
                Case 6
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982303583), 8, field) Then Exit For
                Case 7
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982307183), 9, field) Then Exit For
                Case 8
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982307195), 10, field) Then Exit For
            End Select
        Next
        Return values
    End Function

End Class
