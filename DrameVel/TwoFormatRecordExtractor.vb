Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Works like DictionaryRecordExtractor, but accepts two table layouts and validates the collected
''' entries before storing anything.
''' </summary>
Friend NotInheritable Class TwoFormatRecordExtractor : Inherits RecordValidatorBase

    Private _group As RecordGroup

    Public Sub New(reader As BinaryReader, offset As Long, size As Long, context As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = context
        _values = New List(Of String)
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        BuildGroup()
        ReadRecord()
    End Sub

    Private Sub BuildGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New ColumnSchemaRegistry())
        _group.AddItem(New PageTableSchema())
    End Sub

    Private Sub ReadRecord()
        Dim scanner As New OffsetScanner(_reader2, _offset2, 12)
        Dim reader As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim parser As TableParser
        Dim checkpoint As Long
        Dim tableKind As Integer
        ' The section start comes from the scanner, not directly from _offset2.
        Dim startOffset As Long = scanner.FindZeroOffset()
        reader = New SectionReader2(_reader2, startOffset)
        reader.ReadSection(_group)
        If Not reader.GetIsValid() Then
            ErrorReporter2.CheckSection(reader)
            _isValid = False
            Return
        End If
        If reader.HasMoreData() Then
            AppendFormattedMessage(reader, _values)
        End If
        parser = New TableParser(_reader2, reader)
        parser.Parse()
        values = New Dictionary(Of Integer, Object)
        tableKind = reader.GetSelectedColumn().GetTableKind()
        ' Kinds 1 and 2 have different field orders. Any other kind leaves the dictionary empty,
        ' and it then goes through ValidateEntries.
        Select Case tableKind
            Case 1
                values = ExtractVersion1Values(parser)
            Case 2
                values = ExtractVersion2Values(parser)
        End Select
        ' Rejected entries are never stored. This check runs before key 1 is added, so the
        ' leftover message text plays no part in validation.
        If Not EntryValidator.ValidateEntries(values) Then
            _isValid = False
            Return
        End If
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If
        checkpoint = reader.GetCheckpoint()
        If checkpoint < 0L Then
            checkpoint = reader.GetStartOffset()
        End If
        Dim data As Byte() = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Index 0 maps to key 2 and index 1 to key 3. After that, index n maps to key n + 2, up to
    ''' index 8 at key 10.
    ''' </summary>
    Private Function ExtractVersion1Values(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUriString(values, StringResources2.GetString(-1982327322), 3, value, False) Then Exit For
                Case 2
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327531), 4, value) Then Exit For
                Case 3
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982323868), 5, value) Then Exit For
                Case 4
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327538), 6, value) Then Exit For
                Case 5
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982327490), 7, value) Then Exit For
                Case 6
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982320704), 8, value) Then Exit For
                Case 7
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982327518), 9, value) Then Exit For
                Case 8
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327467), 10, value) Then Exit For
            End Select
        Next
        Return values
    End Function

    ''' <summary>
    ''' Two leading fields are stored under keys 11 and 12, which shifts the shared fields one index
    ''' later. Those fields keep the same keys as in version 1; for example, index 3 goes to key 4,
    ''' just as index 2 does in version 1. Key 3 is never set here. Keys 13 and 14 appear only in
    ''' this format.
    ''' </summary>
    Private Function ExtractVersion2Values(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUriString(values, StringResources2.GetString(-1982327487), 11, value, False) Then Exit For
                Case 2
                    If Not ValidateUtf8Length(values, StringResources2.GetString(-1982327437), 12, value, 9) Then Exit For
                Case 3
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327531), 4, value) Then Exit For
                Case 4
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982323868), 5, value) Then Exit For
                Case 5
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327538), 6, value) Then Exit For
                Case 6
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982327490), 7, value) Then Exit For
                Case 7
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982320704), 8, value) Then Exit For
                Case 8
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982327518), 9, value) Then Exit For
                Case 9
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327467), 10, value) Then Exit For
                Case 10
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982324496), 13, value) Then Exit For
                Case 11
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327444), 14, value) Then Exit For
            End Select
        Next
        Return values
    End Function

End Class
