''' <summary>
''' Reads a table at a given position in a binary reader and stores a serialized summary of it in a
''' persistence context. Parse first sets the context kind, then builds a record group with one
''' schema. It then reads the table: it locates a section offset, reads and checks the section,
''' parses its records, and maps selected fields into a dictionary keyed by integers. That
''' dictionary is serialized and stored at the section's checkpoint, or at the section start when
''' the checkpoint is negative. The constructor fills the inherited reader, offset, size and context
''' fields that every later step uses.
''' </summary>
Friend NotInheritable Class TableExporter
    Inherits RecordValidatorBase

    ''' <summary>
    ''' Created by BuildSchema and filled by the section read in ReadTable, so BuildSchema must run
    ''' first.
    ''' </summary>
    Private _group As RecordGroup

    Public Sub New(reader As System.IO.BinaryReader, offset As Long, size As Long, persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
        ' A fresh list for each instance. Any messages collected in it are joined into key 1 of
        ' the stored dictionary.
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        ' The order matters: the kind is set before anything is read, and the schema is built
        ' before the table because ReadTable reads into _group.
        _context.SetKind(GetState())
        BuildSchema()
        ReadTable()
    End Sub

    Private Sub BuildSchema()
        _group = New RecordGroup(ToString())
        _group.AddItem(New MetadataTableSchema5())
    End Sub

    Private Sub ReadTable()
        ' The scanner starts at the stored offset. The section is then read at the offset
        ' FindLastOffset returns.
        Dim scanner As New OffsetScanner(_reader2, _offset2, 8)
        Dim section As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim checkpoint As Long
        Dim parser As TableParser
        Dim sectionOffset As Long = scanner.FindLastOffset(6)
        section = New SectionReader2(_reader2, sectionOffset)
        section.ReadSection(_group)
        ' For an invalid section, the error is reported, the instance is marked invalid, and
        ' nothing is stored in the context.
        If Not section.GetIsValid() Then
            ErrorReporter2.CheckSection(section)
            _isValid = False
            Return
        End If
        ' Extra data in the section adds a formatted message to _values, which later becomes key
        ' 1.
        If section.HasMoreData() Then
            AppendFormattedMessage(section, _values)
        End If
        parser = New TableParser(_reader2, section)
        parser.Parse()
        ' Starts empty, so a table kind other than 1 still yields a dictionary to serialize,
        ' possibly an empty one.
        values = New Dictionary(Of Integer, Object)()
        Dim data As Byte()
        Dim tableKind As Integer = section.GetSelectedColumn().GetTableKind()
        ' Fields are read only for table kind 1. Other kinds store at most the joined messages.
        If tableKind = 1 Then
            values = ReadValues(parser)
        End If
        If _values.Count > 0 Then
            ' Key 1 holds the joined messages and ReadValues only uses keys 2 to 14, so this Add
            ' cannot hit a duplicate key.
            values.Add(1, JoinNames(_values))
        End If
        checkpoint = section.GetCheckpoint()
        ' A negative checkpoint falls back to the section's start offset as the storage position.
        If checkpoint < 0L Then
            checkpoint = section.GetStartOffset()
        End If
        data = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Maps each record by its position to a fixed key. Position 0 stores the header length under
    ''' key 2, and positions 1 to 12 go to keys 3 to 14 through a validator chosen per field. For
    ''' example, the record at index 5 is checked as a string or blob and stored under key 7. The
    ''' first validator that returns False ends the loop, so all later keys are missing. Records
    ''' past index 12 match no case and are skipped.
    ''' </summary>
    Private Function ReadValues(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)()
        ' The upper bound is evaluated once when the loop starts, while GetRecords is called again
        ' on each pass.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    ' Index 0 ignores its own field. Its value comes from the parser header's
                    ' length instead.
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327531), 3, field) Then Exit For
                Case 2
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982301797), 4, field) Then Exit For
                Case 3
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982302720), 5, field) Then Exit For
                Case 4
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982302657), 6, field) Then Exit For
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982324142), 7, field) Then Exit For
                Case 6
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982321577), 8, field) Then Exit For
                Case 7
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982301806), 9, field) Then Exit For
                Case 8
                    ' Indexes 8 and 9 are both validated as timestamps at seconds resolution.
                    If Not ValidateTimestampResolution(values, StringResources2.GetString(-1982301820), 10, field, RENLAVO.Utilities.TimestampResolution.Seconds) Then Exit For
                Case 9
                    If Not ValidateTimestampResolution(values, StringResources2.GetString(-1982301772), 11, field, RENLAVO.Utilities.TimestampResolution.Seconds) Then Exit For
                Case 10
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320865), 12, field) Then Exit For
                Case 11
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982301735), 13, field) Then Exit For
                Case 12
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982301752), 14, field) Then Exit For
            End Select
        Next
        Return values
    End Function

End Class
