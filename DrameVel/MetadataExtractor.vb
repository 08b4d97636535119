' Parses one record located from a given offset and stores its fields, serialized, through the
' shared DictionaryPersistence. Parse runs three steps in a fixed order. First it tags the context
' with GetState. Then it builds a RecordGroup holding a SmallTableSchema. Finally ReadMetadata
' locates the section, validates it against that group, decodes its table and writes the result.
' An invalid section sets _isValid to False and stores nothing. Fields are decoded only when the
' selected column reports table kind 1; otherwise the stored dictionary holds at most the joined
' names under key 1.
Imports System.IO
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class MetadataExtractor
    Inherits RecordValidatorBase

    Private _group As RecordGroup

    ''' <summary>
    ''' Inherited state is set here. _values starts empty and collects text from
    ''' AppendFormattedMessage during ReadMetadata.
    ''' </summary>
    Public Sub New(reader As BinaryReader, offset As Long, size As Long, persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        InitializeGroup()
        ReadMetadata()
    End Sub

    ''' <summary>
    ''' Must run before ReadMetadata, because ReadSection validates against _group.
    ''' </summary>
    Private Sub InitializeGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New SmallTableSchema())
    End Sub

    Private Sub ReadMetadata()
        ' The scanner starts at the record offset. FindByteOffset(85) supplies the position where
        ' SectionReader2 begins reading.
        Dim scanner As New OffsetScanner(_reader2, _offset2, 2)
        Dim section As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim checkpoint As Long
        Dim parser As TableParser

        Dim startOffset As Long = scanner.FindByteOffset(85)
        section = New SectionReader2(_reader2, startOffset)
        section.ReadSection(_group)

        ' An invalid section is reported and processing stops here, so nothing is written to the
        ' context for this record.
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
        If tableKind = 1 Then
            values = ReadFields(parser)
        End If

        ' Key 1 is added whatever the table kind, so a record of another kind may still store this
        ' single entry.
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If

        ' A negative checkpoint falls back to the section's start offset as the storage position.
        checkpoint = section.GetCheckpoint()
        If checkpoint < 0L Then
            checkpoint = section.GetStartOffset()
        End If

        data = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Key 2 receives the header length through AddLongFieldIfAboveMinimum. Records are then mapped
    ''' by index, with key equal to index + 3: record 0 goes to key 3 and record 18 to key 21. The
    ''' loop stops at the first field that fails validation, keeping the entries already added.
    ''' Records past index 18 match no Case and are skipped.
    ''' </summary>
    Private Function ReadFields(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)

        AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())

        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(index)

            Select Case index
                Case 0
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320676), 3, field) Then Exit For
                Case 1
                    If Not ValidateNumber(values, StringResources2.GetString(-1982322216), 4, field) Then Exit For
                Case 2
                    If Not ValidateNumber(values, StringResources2.GetString(-1982327185), 5, field) Then Exit For
                Case 3
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982324142), 6, field) Then Exit For
                Case 4
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982329097), 7, field) Then Exit For
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982329118), 8, field) Then Exit For
                Case 6
                    ' Records 6, 8 and 16 are checked as URI strings, and each call passes True as
                    ' the last argument.
                    If Not ValidateUriString(values, StringResources2.GetString(-1982329324), 9, field, True) Then Exit For
                Case 7
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982329338), 10, field) Then Exit For
                Case 8
                    If Not ValidateUriString(values, StringResources2.GetString(-1982329309), 11, field, True) Then Exit For
                Case 9
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982329267), 12, field) Then Exit For
                Case 10
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982329218), 13, field) Then Exit For
                Case 11
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327531), 14, field) Then Exit For
                Case 12
                    ' Record 12 must be non-negative, and records 13 and 18 are boolean flags.
                    ' Records 1 and 2 are numbers, and the rest are strings or blobs.
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982329245), 15, field) Then Exit For
                Case 13
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982328939), 16, field) Then Exit For
                Case 14
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328953), 17, field) Then Exit For
                Case 15
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328909), 18, field) Then Exit For
                Case 16
                    If Not ValidateUriString(values, StringResources2.GetString(-1982328872), 19, field, True) Then Exit For
                Case 17
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328885), 20, field) Then Exit For
                Case 18
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982328891), 21, field) Then Exit For
            End Select
        Next

        Return values
    End Function

End Class
