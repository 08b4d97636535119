' Reads one metadata section from a binary stream, turns its columns into an integer-keyed
' dictionary, serializes that dictionary and hands the bytes to a shared context at a computed
' offset. Parse drives the flow. It records a state on the context, builds a sixteen-item record
' group, locates the section, reads its fixed header against that group and parses the columns
' with a TableParser. The header's selected column yields a table kind from 1 to 16, and each kind
' has its own ReadKind mapper that walks the parsed records by position, sending each one to a
' helper with a fixed integer key. Names gathered from the header go under key 1, and a header
' that fails validation ends the section before anything is stored.
Imports RENLAVO.Utilities
Imports System.IO

''' <summary>
''' Sealed reader for one section. The reader, offset, size, context, name list and _isValid flag it
''' uses are declared outside this class and assigned in the constructor or during reading.
''' </summary>
Friend NotInheritable Class MetadataSectionBuilder : Inherits RecordValidatorBase

    ''' <summary>
    ''' Record group created by BuildLayout and consumed by ReadSectionData. It stays Nothing until
    ''' Parse has run BuildLayout, so ReadSectionData must not run first.
    ''' </summary>
    Private layer As RecordGroup

    ''' <summary>
    ''' Only captures the stream position and collaborators; no reading happens here, and all stream
    ''' access waits until Parse is called.
    ''' </summary>
    Public Sub New(ByVal bread As BinaryReader, ByVal start As Long, ByVal len As Long, ByVal fbiinfo As DictionaryPersistence)
        ' start becomes the base position that OffsetScanner receives in ReadSectionData.
        _offset2 = start
        _size = len
        _reader2 = bread
        _context = fbiinfo
        ' The list is created once per instance and filled during ReadSectionData; whatever it
        ' holds when the section finishes is joined into key 1.
        _values = New List(Of String)
    End Sub

    ''' <summary>
    ''' Order matters here: the kind is set on the context before any reading, and BuildLayout must
    ''' precede ReadSectionData because ReadSection is handed the layer field that BuildLayout
    ''' creates.
    ''' </summary>
    Public Overrides Sub Parse()
        ' GetState comes from the base class. Pushing its result first means the context has the
        ' kind even when header validation later fails and no bytes are stored.
        _context.SetKind(GetState())
        BuildLayout()
        ' All stream reading happens inside this call; if it exits early, the context keeps the
        ' kind from the first step but receives no bytes for this section.
        ReadSectionData()
    End Sub

    ''' <summary>
    ''' Creates a fresh RecordGroup on every call, named by this object's ToString, and adds sixteen
    ''' schema items. The group is replaced rather than extended, so repeated calls do not pile up
    ''' items.
    ''' </summary>
    Private Sub BuildLayout()
        layer = New RecordGroup(ToString())
        ' Items are added in this fixed order, and the whole group is later read by
        ' SectionReader2.ReadSection; reordering or dropping an entry changes what that reader
        ' sees.
        layer.AddItem(New ArchiveTableSchema)
        layer.AddItem(New PropertyTableSchema)
        layer.AddItem(New SchemaBuilder)
        layer.AddItem(New TableSchema2)
        layer.AddItem(New RecordSchemaV2)
        layer.AddItem(New ThirdTableSchema)
        layer.AddItem(New EntryTable)
        layer.AddItem(New ColumnSchema)
        layer.AddItem(New TableSchema4)
        layer.AddItem(New FieldTableSchema2)
        layer.AddItem(New NameTableSchema)
        layer.AddItem(New ExtendedColumnSchema)
        layer.AddItem(New MainTableSchema)
        layer.AddItem(New MetadataTableSchema2)
        layer.AddItem(New TableDefinition)
        layer.AddItem(New SecondTableSchema)
    End Sub

    ''' <summary>
    ''' Locates the section, validates its fixed header, parses the columns, maps them by table kind
    ''' into a dictionary and writes the serialized dictionary to the context. The only early exit
    ''' is an invalid header, which reports the reader, clears _isValid and stores nothing.
    ''' </summary>
    Private Sub ReadSectionData()
        ' The scanner starts at the section offset with a fixed argument of 12. It supplies both
        ' the data length and the index from which SectionReader2 starts.
        Dim datapointer As OffsetScanner = New OffsetScanner(_reader2, _offset2, 12)
        Dim datalen As Long = datapointer.GetDataLength()
        ' The header reader is sized by the scanner's length and positioned at its LastIndex, so
        ' both scanner queries must be made before this line.
        Dim fixedheader As SectionReader2 = New SectionReader2(_reader2, datalen, datapointer.LastIndex())
        ' Reads the header against the group built by BuildLayout. Its validity, remaining-data
        ' flag, selected column, checkpoint and start offset are all queried afterward from this
        ' same object.
        fixedheader.ReadSection(layer)
        ' On failure the method reports the error, clears the _isValid flag and returns before
        ' TableParser runs, so no bytes reach the context for this section.
        If Not fixedheader.GetIsValid() Then
            ' CheckSection receives the whole header reader, so the report can draw on any state
            ' ReadSection left in it.
            ErrorReporter2.CheckSection(fixedheader)
            _isValid = False
            Exit Sub
        End If
        ' Extra header content is formatted into _values only when the header says more data
        ' remains. An empty list means key 1 is later left out of the dictionary.
        If fixedheader.HasMoreData() Then AppendFormattedMessage(fixedheader, _values)
        ' TableParser reads the column records from the same BinaryReader, guided by the header.
        ' Its GetRecords and GetHeader results feed every ReadKind mapper.
        Dim typereader As TableParser = New TableParser(_reader2, fixedheader)
        ' Parse must finish before a mapper is chosen, because the mappers only read the records
        ' and header that this call produces.
        typereader.Parse()
        ' Starts as an empty dictionary, so a table kind outside 1 to 16 still serializes, with no
        ' mapped columns and only key 1 if names were collected.
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        ' Each kind dispatches to its own positional mapper. The mappers share keys but differ in
        ' which record index feeds which key, so the same column position can mean different
        ' things in different kinds.
        Select Case fixedheader.GetSelectedColumn().GetTableKind()
            Case 1
                data = ReadKind1(typereader)
            Case 2
                data = ReadKind2(typereader)
            Case 3
                data = ReadKind3(typereader)
            Case 4
                data = ReadKind4(typereader)
            Case 5
                data = ReadKind5(typereader)
            Case 6
                data = ReadKind6(typereader)
            Case 7
                data = ReadKind7(typereader)
            Case 8
                data = ReadKind8(typereader)
            Case 9
                data = ReadKind9(typereader)
            Case 10
                data = ReadKind10(typereader)
            Case 11
                data = ReadKind11(typereader)
            Case 12
                data = ReadKind12(typereader)
            Case 13
                data = ReadKind13(typereader)
            Case 14
                data = ReadKind14(typereader)
            Case 15
                data = ReadKind15(typereader)
            Case 16
                data = ReadKind16(typereader)
        End Select
        ' No ReadKind mapper passes key 1 to any helper, because their literal keys run from 2 to
        ' 39, so this Add does not collide. A mapper that wrote key 1 would make Dictionary.Add
        ' throw ArgumentException here.
        If _values.Count > 0 Then data.Add(1, JoinNames(_values))
        ' The write position comes from the header checkpoint, and a negative checkpoint is
        ' treated as absent. For example, a checkpoint of -1 falls back to the header's start
        ' offset, while 0 or any positive value is used as is.
        Dim anchor As Long = fixedheader.GetCheckpoint()
        If anchor < 0 Then anchor = fixedheader.GetStartOffset()
        ' The whole dictionary is serialized in one call, including key 1 and whatever entries the
        ' mapper kept before it stopped, so a partly mapped table is still stored.
        Dim b As Byte() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(data)
        ' StoreBytes is the class's only output, and the anchor chosen above decides where in the
        ' context the bytes are recorded.
        _context.StoreBytes(b, anchor)
    End Sub

    ''' <summary>
    ''' Maps kind 1 records by position. Index 0 contributes the header length under key 2, and
    ''' indices 1 to 26 each go to one helper with a fixed key; any index above 26 matches no case
    ''' and is skipped. The first helper that returns False ends the loop, the partly filled
    ''' dictionary is returned as is, and later records are never examined.
    ''' </summary>
    Private Function ReadKind1(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        ' The upper bound is evaluated once when the loop starts. With zero records the body never
        ' runs, and even key 2 is absent, because key 2 is only added inside case 0.
        For source As Integer = 0 To a.GetRecords().Count - 1
            ' pair is fetched for every index, but case 0 ignores it and takes its value from the
            ' parser's header instead.
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    ' This helper's result is not checked, so case 0 can never stop the loop;
                    ' whether key 2 is stored is decided inside that helper.
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    ' Each helper receives the dictionary, a resource string fetched by numeric
                    ' id, the destination key and the record. Throughout this file the same id is
                    ' always paired with the same key, here key 5.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 3
                    ' Keys do not follow record order. Index 3 goes to key 7 through the timestamp
                    ' helper, while keys 3 and 4 are never written by kind 1.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 4
                    ' Indices 4 to 8 all use the non-negative helper, with keys 8 to 12 in order.
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 9
                    ' Index 9 returns to the timestamp helper for key 13, the same helper index 3
                    ' used for key 7.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 10
                    ' Index 10 is the only column of kind 1 routed through the boolean helper,
                    ' always to key 14.
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 11
                    ' The URI helper is always called with True in this file. In kind 1 it
                    ' receives keys 15 and 25 to 27.
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 12
                    ' Indices 12 to 15 fill keys 18 to 21 before the key 16 and 17 columns appear.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 13
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 14
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 15
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 16
                    ' Indices 16 and 17 target keys 16 and 17 after keys 18 to 21 were filled by
                    ' indices 12 to 15, so key numbers and column positions drift apart here.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 17
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 18
                    ' Indices 18 to 20 are the string columns for keys 22 to 24, and indices 21 to
                    ' 23 are the URI columns for keys 25 to 27 in the same order.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 21
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 22
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 23
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 24
                    ' Index 24 feeds key 30, skipping keys 28 and 29, which kind 1 never writes.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 25
                    ' Key 31 goes through the non-negative helper, the same one used for keys 8 to
                    ' 12.
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 26
                    ' Key 38 is the last mapping. A 27-record table ends here, and any further
                    ' records in a longer table are ignored.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 2 is the shortest mapper, with eleven positions (0 to 10). Unlike kinds 1 and 3, it
    ''' sends indices 1 and 2 to keys 3 and 4 rather than 5 and 6, and it writes none of keys 11, 12
    ''' or 16 to 27.
    ''' </summary>
    Private Function ReadKind2(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    ' As in every mapper, index 0 uses the header length and cannot end the loop.
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320718), 3, pair) = False Then Exit For ' target directory
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320734), 4, pair) = False Then Exit For ' target file name
                Case 3
                    ' Index 3 jumps to key 7, so keys 5 and 6 stay absent for kind 2.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 4
                    ' Indices 4 to 6 cover keys 8 to 10. Kind 2 has no key 11 or 12 column, so
                    ' index 7 already reaches key 13.
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 7
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 8
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 9
                    ' Index 9 is the key 15 URI column, called with True like every URI column.
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 10
                    ' The range helper receives -1 and 32767 as bounds. A False result here
                    ' affects nothing further, because index 10 is the last case.
                    If ValidateLongRange(data, StringResources2.GetString(-1982321507), 28, pair, -1, 32767) = False Then Exit For '  target file chunk
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 3 matches kind 1 for indices 0 to 10. It then inserts keys 28 and 29 at indices 11 and
    ''' 12, which shifts the key 15 column and everything after it two positions later than in kind
    ''' 1. It stops at index 25 and never writes keys 30, 31 or 38. For example, index 13 lands in
    ''' key 15 here but in key 19 under kind 1.
    ''' </summary>
    Private Function ReadKind3(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 3
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 4
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 9
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 10
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 11
                    ' The bounds -1 and 32767 are the same as in every other use of the range
                    ' helper.
                    If ValidateLongRange(data, StringResources2.GetString(-1982321507), 28, pair, -1, 32767) = False Then Exit For '  target file chunk
                Case 12
                    ' Key 29 uses the URI helper with True, like every other URI column.
                    If ValidateUriString(data, StringResources2.GetString(-1982321521), 29, pair, True) = False Then Exit For '  target file largefile
                Case 13
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 14
                    ' Indices 14 to 19 carry keys 18 to 21, 16 and 17 in the same order as kind
                    ' 1's indices 12 to 17.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 15
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 16
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 17
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 18
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 20
                    ' Indices 20 to 22 and 23 to 25 repeat kind 1's string group and URI group for
                    ' keys 22 to 27, two positions later.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 23
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 24
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 25
                    ' Index 25 is the last recognised position; extra records fall through the
                    ' Select without effect.
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 4 puts key 22 at index 1 and key 23 at index 10, which pushes the key 5 to 12 columns
    ''' one position later than in kind 3. It combines keys 28 and 29 with keys 30 and 31, as kind
    ''' 11 also does, for 28 positions in all.
    ''' </summary>
    Private Function ReadKind4(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    ' For example, a record at index 1 is handled as key 22 here, while kinds 1
                    ' and 3 send the same position to key 5.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    ' Indices 4 to 9 match kind 3's indices 3 to 8, one position later because of
                    ' the inserted key 22 column.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    ' Index 10 places key 23 between the key 12 and key 13 columns. Kinds 4 to 7
                    ' and 10 to 16 agree on this position; kinds 1, 3, 8 and 9 do not.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    ' Indices 13 and 14 hold the key 28 and 29 columns that kind 5 drops.
                    If ValidateLongRange(data, StringResources2.GetString(-1982321507), 28, pair, -1, 32767) = False Then Exit For '  target file chunk
                Case 14
                    If ValidateUriString(data, StringResources2.GetString(-1982321521), 29, pair, True) = False Then Exit For '  target file largefile
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    ' From index 16 the large-file URI columns come in the order keys 27, 25, 26,
                    ' before the key 24 string column at index 19.
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 19
                    ' Indices 19 to 25 list keys 24, 18 to 21, 16 and 17.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 26
                    ' Indices 26 and 27 close the table with keys 30 and 31, so a 28-record kind 4
                    ' table uses every case.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 27
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 5 is kind 4 with the key 28 and key 29 columns removed. Indices 0 to 12 agree, and
    ''' every later column sits two positions earlier, so key 30 is at index 24 instead of 26.
    ''' </summary>
    Private Function ReadKind5(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    ' As in kind 4, index 10 is the key 23 string and index 11 the key 13
                    ' timestamp.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    ' Here index 13 reaches key 15 directly, where kind 4 had the range column.
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 14
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 17
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 18
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 24
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 25
                    ' Index 25 is the last case, so a 26-record kind 5 table uses every mapping.
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 6 shares indices 0 to 12 with kind 5. It then moves keys 30 and 31 up to indices 13 and
    ''' 14 and appends a tail of keys 32 to 36 and 38 at indices 26 to 31, for 32 recognised
    ''' positions.
    ''' </summary>
    Private Function ReadKind6(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    ' Compared with kind 5, the key 30 and 31 columns now precede the large-file
                    ' columns, so index 13 goes to key 30 rather than key 15.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    ' The large-file URI columns follow at indices 15 to 18, for keys 15, 27, 25
                    ' and 26 in that order.
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 20
                    ' Indices 19 to 25 repeat kind 5's string run for keys 24, 18 to 21, 16 and
                    ' 17, two positions later.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 26
                    ' AndAlso short-circuits. When the table has exactly 27 records, index 26 is
                    ' the last one and the helper is not called, so key 32 stays absent and the
                    ' loop ends normally. With 32 records the helper runs, and a False result
                    ' stops the loop before index 27.
                    If a.GetRecords().Count <> 27 AndAlso ValidateNonNegative(data, StringResources2.GetString(-1982321488), 32, pair) = False Then Exit For '  resultsignatureflag
                Case 27
                    ' Indices 27 to 30 map keys 33 to 36, which elsewhere appear only in kind 15.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321500), 33, pair) = False Then Exit For '  resultalternatefilename
                Case 28
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321451), 34, pair) = False Then Exit For '  resultsignaturefilesize
                Case 29
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321468), 35, pair) = False Then Exit For '  alternatefilemd5
                Case 30
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321432), 36, pair) = False Then Exit For '  alternatefilesha256
                Case 31
                    ' Key 38 closes kind 6 at index 31, after the key 32 to 36 tail.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 7 follows kind 5 through index 13. It then lists the string columns for keys 24, 18 to
    ''' 21, 16 and 17 before the URI columns for keys 25 to 27, and ends with key 30 at index 24; it
    ''' never writes key 31.
    ''' </summary>
    Private Function ReadKind7(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 14
                    ' For example, index 14 is the key 24 string here, whereas kind 5 uses index
                    ' 14 for key 27 through the URI helper.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 15
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 16
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 17
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 18
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 21
                    ' The three URI columns for keys 25 to 27 come last here and in ascending key
                    ' order, unlike kinds 4 to 6.
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 22
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 23
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 24
                    ' Key 30 at index 24 is the last case. The key 31 column found in kinds 4 to 6
                    ' has no position in kind 7.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 8 has 18 positions and the same key set as kind 9, keys 2 and 5 to 21. Because it
    ''' places keys 16 and 17 at indices 3 and 4, every key from 7 to 15 sits two indices later than
    ''' in kind 9.
    ''' </summary>
    Private Function ReadKind8(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 3
                    ' For example, a record at index 3 goes to key 16 through the string helper
                    ' here, but under kind 9 the same index goes to the timestamp helper for key
                    ' 7.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For ' result source optional directory
                Case 4
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For ' result source optional file name
                Case 5
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 10
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 14
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 15
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 16
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 17
                    ' Index 17 is the last case. Kind 8 writes neither keys 3 and 4 nor any key
                    ' from 22 upward.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 9 maps its 18 positions to keys in ascending order: keys 5 to 15 at indices 1 to 11,
    ''' then keys 16 to 21 at indices 12 to 17.
    ''' </summary>
    Private Function ReadKind9(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 3
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 4
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 9
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 10
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 11
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 12
                    ' Unlike kind 8, the key 16 and 17 columns here come after all the key 5 to 15
                    ' columns.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 13
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 14
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 15
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 16
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 17
                    ' No column of kind 9 reaches key 22 or above, so tables longer than 18
                    ' records contribute nothing past this case.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 10 is identical to kind 6 for indices 0 to 25. It then ends with keys 38 and 39 at
    ''' indices 26 and 27, instead of kind 6's conditional key 32 column and key 33 to 36 tail.
    ''' </summary>
    Private Function ReadKind10(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    ' Indices 13 and 14 hold keys 30 and 31, the same positions as in kind 6.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 26
                    ' Index 26 is validated unconditionally here, unlike kind 6, where the same
                    ' index depends on the record count.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
                Case 27
                    ' Key 39 appears only in kinds 10, 12, 15 and 16.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321638), 39, pair) = False Then Exit For '  targetsha256
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 11 follows kind 6 through index 12, then inserts the key 28 range and key 29 URI
    ''' columns at indices 13 and 14. This pushes keys 30 and 31 to indices 15 and 16 and the rest
    ''' two positions later, up to key 17 at index 27.
    ''' </summary>
    Private Function ReadKind11(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    ' The range bounds -1 and 32767 match kinds 2, 3 and 4.
                    If ValidateLongRange(data, StringResources2.GetString(-1982321507), 28, pair, -1, 32767) = False Then Exit For '  target file chunk
                Case 14
                    If ValidateUriString(data, StringResources2.GetString(-1982321521), 29, pair, True) = False Then Exit For '  target file largefile
                Case 15
                    ' Keys 30 and 31 now sit at indices 15 and 16, two positions later than in
                    ' kind 10.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 16
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 17
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 19
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 20
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 26
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 27
                    ' Index 27 is the final case; kind 11 has no key 38 or 39 column.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 12 matches kind 10 for indices 0 to 16. It then moves key 38 up to index 17, shifts the
    ''' columns for keys 25 down to 17 one position later, and ends with key 39 at index 27.
    ''' </summary>
    Private Function ReadKind12(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    ' Indices 13 to 16 agree with kind 10, carrying keys 30, 31, 15 and 27.
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    ' For example, index 17 is the key 38 string here but the key 25 URI column in
                    ' kind 10, and the two kinds disagree at every index from 17 to 26.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 19
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 26
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 27
                    ' Key 39 closes the table at the same index 27 that kind 10 uses for it.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321638), 39, pair) = False Then Exit For '  targetsha256
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 13 shares indices 0 to 24 with kinds 6 and 10. It then places a key 37 column at index
    ''' 25, key 17 at index 26 and key 38 at index 27.
    ''' </summary>
    Private Function ReadKind13(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    ' From index 13 to 24, kind 13 copies kind 10 exactly.
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 19
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 25
                    ' Key 37 is used only by kinds 13, 14 and 16, always with the string helper
                    ' and the same resource id.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321650), 37, pair) = False Then Exit For
                Case 26
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 27
                    ' Key 38 sits one position later than in kind 10, and kind 13 has no key 39
                    ' column.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 14 follows kind 12 through index 25, then puts key 37 at index 26 and key 17 at index
    ''' 27, so it has no key 39 column.
    ''' </summary>
    Private Function ReadKind14(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    ' As in kinds 12, 15 and 16, key 38 is read at index 17, ahead of the key 25
                    ' and 26 URI columns.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 19
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 23
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 26
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321650), 37, pair) = False Then Exit For
                Case 27
                    ' Index 27 is the last case; extra columns are ignored.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 15 is the longest mapper, with 33 positions. It matches kind 12 up to index 22, puts
    ''' key 39 at index 23, shifts keys 20, 21, 16 and 17 one position later, and adds the key 32 to
    ''' 36 tail at indices 28 to 32.
    ''' </summary>
    Private Function ReadKind15(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 19
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 23
                    ' Index 23 is the key 39 column; kinds 10 and 12 put it at index 27 instead.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321638), 39, pair) = False Then Exit For '  targetsha256
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 26
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 27
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
                Case 28
                    ' Unlike kind 6, the key 32 column here is always validated, however many
                    ' records the table has.
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321488), 32, pair) = False Then Exit For '  resultsignatureflag
                Case 29
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321500), 33, pair) = False Then Exit For '  resultalternatefilename
                Case 30
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321451), 34, pair) = False Then Exit For '  resultsignaturefilesize
                Case 31
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321468), 35, pair) = False Then Exit For '  alternatefilemd5
                Case 32
                    ' Index 32 is the last recognised position; key 38 was already read at index
                    ' 17.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321432), 36, pair) = False Then Exit For '  alternatefilesha256
            End Select
        Next
        Return data
    End Function

    ''' <summary>
    ''' Kind 16 is identical to kind 15 through index 26. It then takes key 37 at index 27 and key
    ''' 17 at index 28, in place of kind 15's key 17 column and signature tail, for 29 positions in
    ''' all.
    ''' </summary>
    Private Function ReadKind16(ByVal a As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
        For source As Integer = 0 To a.GetRecords().Count - 1
            Dim pair As FieldValue = a.GetRecords()(source)
            Select Case source
                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, a.GetHeader().GetHeaderLength()) ' source
                Case 1
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 22, pair) = False Then Exit For '  result source inf
                Case 2
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321008), 5, pair) = False Then Exit For ' source directory
                Case 3
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321019), 6, pair) = False Then Exit For ' source file name
                Case 4
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320969), 7, pair) = False Then Exit For ' source file hash sha1
                Case 5
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320937), 8, pair) = False Then Exit For ' source file date
                Case 6
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320902), 9, pair) = False Then Exit For ' source file time
                Case 7
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320916), 10, pair) = False Then Exit For ' source file size
                Case 8
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321128), 11, pair) = False Then Exit For ' source file productname
                Case 9
                    If ValidateNonNegative(data, StringResources2.GetString(-1982321142), 12, pair) = False Then Exit For ' source file productversion
                Case 10
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320681), 23, pair) = False Then Exit For '  result source missed
                Case 11
                    If ValidateTimestampField(data, StringResources2.GetString(-1982320986), 13, pair) = False Then Exit For ' source file hash md5
                Case 12
                    If ValidateBooleanFlag(data, StringResources2.GetString(-1982321101), 14, pair) = False Then Exit For ' source file text encoding
                Case 13
                    If ValidateTimestampField(data, StringResources2.GetString(-1982324085), 30, pair) = False Then Exit For '  crc32
                Case 14
                    If ValidateNonNegative(data, StringResources2.GetString(-1982320818), 31, pair) = False Then Exit For '  addseqenceno
                Case 15
                    If ValidateUriString(data, StringResources2.GetString(-1982321106), 15, pair, True) = False Then Exit For '  source file largefile
                Case 16
                    If ValidateUriString(data, StringResources2.GetString(-1982320815), 27, pair, True) = False Then Exit For '  result source manifest largefile
                Case 17
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320770), 38, pair) = False Then Exit For '  sourcesha256
                Case 18
                    If ValidateUriString(data, StringResources2.GetString(-1982320838), 25, pair, True) = False Then Exit For '  result source inf largefile
                Case 19
                    If ValidateUriString(data, StringResources2.GetString(-1982320856), 26, pair, True) = False Then Exit For '  result source missed largefile
                Case 20
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320888), 24, pair) = False Then Exit For '  result source manifest
                Case 21
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321057), 18, pair) = False Then Exit For '  result source directory
                Case 22
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321073), 19, pair) = False Then Exit For '  result source file name
                Case 23
                    ' Indices 0 to 26 match kind 15, including key 39 at index 23.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321638), 39, pair) = False Then Exit For '  targetsha256
                Case 24
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321055), 20, pair) = False Then Exit For '  result source original directory
                Case 25
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320704), 21, pair) = False Then Exit For '  result source original file name
                Case 26
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321039), 16, pair) = False Then Exit For '  result source optional directory
                Case 27
                    ' Key 37 comes just before key 17 here, as in kind 14, but one position later.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982321650), 37, pair) = False Then Exit For
                Case 28
                    ' Index 28 closes kind 16. A table laid out for kind 15 would have its columns
                    ' from index 27 onward checked against different keys here.
                    If ValidateStringOrBlob(data, StringResources2.GetString(-1982320652), 17, pair) = False Then Exit For '  result source optional file name
            End Select
        Next
        Return data
    End Function

End Class
