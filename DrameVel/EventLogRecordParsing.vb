Imports System.IO
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads one record at a fixed offset and checks its fields. If they pass, it stores them
''' serialized in the target report. Any failed check sets _isValid to False and returns before
''' anything is stored.
''' </summary>
Friend NotInheritable Class MetadataReader
    Inherits RecordValidatorBase

    Private _mParserTemplate As RecordGroup

    Public Sub New(reader As BinaryReader, recordOffset As Long, recordSize As Long, targetReport As DictionaryPersistence)
        _offset2 = recordOffset
        _size = recordSize
        _reader2 = reader
        _context = targetReport
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ' The template must exist before DissectRecord runs, because DissectRecord reads
        ' _mParserTemplate.
        DefineStructure()
        DissectRecord()
    End Sub

    Private Sub DefineStructure()
        Dim _p As New RecordTableSchema
        _mParserTemplate = New RecordGroup(ToString)
        _mParserTemplate.AddItem(_p)
    End Sub

    Private Sub DissectRecord()
        ' The section is read exactly at the given offset, whereas LegacyMetadataReader scans for
        ' its start.
        Dim recordStart As Long = _offset2
        Dim p As New SectionReader2(_reader2, recordStart, True)
        p.ReadSection(_mParserTemplate)

        If Not p.GetIsValid() Then
            ErrorReporter2.CheckSection(p)
            _isValid = False
            Return
        Else
            ' Data left after the section is formatted into _values and later stored as one joined
            ' entry under key 1.
            If p.HasMoreData() Then
                AppendFormattedMessage(p, _values)
            End If
        End If
        Dim parser As New TableParser(_reader2, p)
        parser.Parse()
        Dim targetDictionary As New Dictionary(Of Integer, Object)

        ' Only table kind 1 is deserialized. Any other kind leaves the dictionary empty, so the
        ' outcome rests on the filter below.
        Dim tableKind As Integer = p.GetSelectedColumn().GetTableKind()
        If tableKind = 1 Then
            targetDictionary = Deserialize07(parser)
        End If
        ' The record is kept only when the filter accepts the dictionary. A rejection drops it
        ' without an error report.
        If Not ReservedNameFilter.IsReservedEntry(targetDictionary) Then
            _isValid = False
            Return
        End If
        ' Key 1 is free because the deserializer writes keys from 2 upward. Dictionary.Add throws
        ' if the key already exists.
        If _values.Count > 0 Then
            targetDictionary.Add(1, JoinNames(_values))
        End If

        ' A negative checkpoint is replaced by the section's start offset before it reaches
        ' StoreBytes.
        Dim subRecordSize As Long = p.GetCheckpoint()
        If subRecordSize < 0 Then subRecordSize = p.GetStartOffset()

        Dim serialized As Byte() = DictionarySerializer.Serialize(targetDictionary)
        _context.StoreBytes(serialized, subRecordSize)
    End Sub

    ''' <summary>
    ''' Field index i maps to key i + 2, so field 3 goes to key 5. The first check that fails ends
    ''' the loop, and only the fields before it are kept. Fields past index 6 are ignored.
    ''' </summary>
    Private Function Deserialize07(ByVal prsr As TableParser) As Dictionary(Of Integer, Object)
        Dim targetDict As New Dictionary(Of Integer, Object)
        For i As Integer = 0 To prsr.GetRecords().Count - 1
            Dim lt As FieldValue = prsr.GetRecords()(i)
            Select Case i
                Case 0
                    ' Field 0's own value is not read. Key 2 gets the header length instead, and
                    ' only if AddLongFieldIfAboveMinimum accepts it.
                    AddLongFieldIfAboveMinimum(targetDict, 2, prsr.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982327322), 3, lt) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982327531), 4, lt) Then Exit For
                Case 3
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982300200), 5, lt) Then Exit For
                Case 4
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982300213), 6, lt) Then Exit For
                Case 5
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982300166), 7, lt) Then Exit For
                Case 6
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982300179), 8, lt) Then Exit For
            End Select
        Next
        Return targetDict
    End Function

End Class

''' <summary>
''' Follows the same flow as MetadataReader, with three differences: a scanned start offset, a wider
''' field set and a required sort-key entry.
''' </summary>
Friend NotInheritable Class LegacyMetadataReader
    Inherits RecordValidatorBase

    Private _mParserTemplate As RecordGroup

    Public Sub New(reader As BinaryReader, recordOffset As Long, recordSize As Long, targetReport As DictionaryPersistence)
        _offset2 = recordOffset
        _size = recordSize
        _reader2 = reader
        _context = targetReport
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        DefineStructure()
        DissectRecord()
    End Sub

    Private Sub DefineStructure()
        Dim _p As New FirstSchemaDefiner
        _mParserTemplate = New RecordGroup(ToString)
        _mParserTemplate.AddItem(_p)
    End Sub

    Private Sub DissectRecord()
        ' The start is not taken from _offset2 as given. The scanner picks the last matching
        ' offset found from there.
        Dim scanner As New OffsetScanner(_reader2, _offset2, 16)
        Dim recordStart As Long = scanner.FindLastOffset(9)
        Dim p As New SectionReader2(_reader2, recordStart, True)
        p.ReadSection(_mParserTemplate)

        If Not p.GetIsValid() Then
            ErrorReporter2.CheckSection(p)
            _isValid = False
            Return
        Else
            If p.HasMoreData() Then
                AppendFormattedMessage(p, _values)
            End If
        End If
        Dim parser As New TableParser(_reader2, p)
        parser.Parse()
        Dim targetDictionary As New Dictionary(Of Integer, Object)

        Dim tableKind As Integer = p.GetSelectedColumn().GetTableKind()
        If tableKind = 1 Then
            targetDictionary = DeserializeXP(parser)
        End If
        ' A kind other than 1 leaves the dictionary empty, so the sort key is missing and the
        ' record is reported and rejected.
        If targetDictionary Is Nothing OrElse Not targetDictionary.ContainsKey(p.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of ReaderError)(targetDictionary, p.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If
        ' This count is taken before key 1 is added, so the joined values never affect it. Only a
        ' dictionary with exactly three entries goes through the classifier.
        If targetDictionary.Count = 3 AndAlso Not ConnectionTypeClassifier.ClassifyConnection(targetDictionary) Then
            _isValid = False
            Return
        End If
        If _values.Count > 0 Then
            targetDictionary.Add(1, JoinNames(_values))
        End If

        Dim subRecordSize As Long = p.GetCheckpoint()
        If subRecordSize < 0 Then subRecordSize = p.GetStartOffset()

        Dim serialized As Byte() = DictionarySerializer.Serialize(targetDictionary)
        _context.StoreBytes(serialized, subRecordSize)
    End Sub

    ''' <summary>
    ''' Uses the same key rule (i + 2) and stops at the first failing field, like Deserialize07.
    ''' Field 15 lands under key 17.
    ''' </summary>
    Private Function DeserializeXP(ByVal prsr As TableParser) As Dictionary(Of Integer, Object)
        Dim targetDict As New Dictionary(Of Integer, Object)
        For i As Integer = 0 To prsr.GetRecords().Count - 1
            Dim lt As FieldValue = prsr.GetRecords()(i)
            Select Case i
                Case 0
                    AddLongFieldIfAboveMinimum(targetDict, 2, prsr.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982324142), 3, lt) Then Exit For
                Case 2
                    If Not ValidateUriString(targetDict, StringResources2.GetString(-1982320734), 4, lt, True) Then Exit For
                Case 3
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982327531), 5, lt) Then Exit For
                Case 4
                    ' The bounds passed are -4 and Int16.MaxValue, which is 32767.
                    If Not ValidateLongRange(targetDict, StringResources2.GetString(-1982302720), 6, lt, -4, Int16.MaxValue) Then Exit For
                Case 5
                    ' With Int64.MinValue as the lower bound, only the upper bound of 32767 can
                    ' reject a value.
                    If Not ValidateLongRange(targetDict, StringResources2.GetString(-1982302657), 7, lt, Int64.MinValue, Int16.MaxValue) Then Exit For
                Case 6
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982328266), 8, lt) Then Exit For
                Case 7
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982328083), 9, lt) Then Exit For
                Case 8
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982326868), 10, lt) Then Exit For
                Case 9
                    If Not ValidateLongRange(targetDict, StringResources2.GetString(-1982302676), 11, lt, -4, Int16.MaxValue) Then Exit For
                Case 10
                    ' Fields 10 and 11 are both checked as timestamps in milliseconds.
                    If Not ValidateTimestampResolution(targetDict, StringResources2.GetString(-1982302625), 12, lt, TimestampResolution.Milliseconds) Then Exit For
                Case 11
                    If Not ValidateTimestampResolution(targetDict, StringResources2.GetString(-1982302643), 13, lt, TimestampResolution.Milliseconds) Then Exit For
                Case 12
                    If Not ValidateStringOrBlob(targetDict, StringResources2.GetString(-1982320865), 14, lt) Then Exit For
                Case 13
                    If Not ValidateBooleanFlag(targetDict, StringResources2.GetString(-1982302598), 15, lt) Then Exit For
                Case 14
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982302616), 16, lt) Then Exit For
                Case 15
                    If Not ValidateNonNegative(targetDict, StringResources2.GetString(-1982302307), 17, lt) Then Exit For
            End Select
        Next
        Return targetDict
    End Function

End Class
