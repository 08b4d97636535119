''' <summary>
''' Reads the records of a table section with a single layout
''' </summary>
Friend NotInheritable Class LegacyRecordReader

    Inherits RecordValidatorBase

    ''' <summary>
    ''' Record layouts passed to SectionReader2.ReadSection. CreateImporterTable fills this field,
    ''' and Parse calls it before Create.
    ''' </summary>
    Private mTable As RecordGroup

    ''' <param name="inStream">Binary stream to read from</param>
    ''' <param name="inStart">Start offset</param>
    Public Sub New(ByVal inStream As IO.BinaryReader, ByVal inStart As Long, ByVal inEnd As Long, ByVal inTarget As DictionaryPersistence)
        MyBase.New()
        _offset2 = inStart
        ' The end offset is stored exactly as given; no length is computed from inStart.
        _size = inEnd
        _reader2 = inStream
        _context = inTarget
        _values = New List(Of String)
    End Sub

    ''' <summary>
    ''' Parse the section and store the record
    ''' </summary>
    Public Overrides Sub Parse()
        ' The kind is handed to the store before any reading, so it is set even if the section
        ' later turns out invalid.
        _context.SetKind(GetState())
        CreateImporterTable()
        Create()
    End Sub

    Private Sub CreateImporterTable()
        mTable = New RecordGroup(ToString())
        mTable.AddItem(New ExtendedSchemaTableBuilder())
    End Sub

    Private Sub Create()
        Dim ri As OffsetScanner = New OffsetScanner(_reader2, _offset2, 2)
        Dim page As SectionReader2
        Dim data As Dictionary(Of Integer, Object)
        Dim offset2 As Long
        Dim p As TableParser
        ' The scanner is seeded with the start offset from the constructor. The offset it returns
        ' is where the section itself is read.
        Dim offset As Long = ri.FindLastOffset(0)

        page = New SectionReader2(_reader2, offset)
        page.ReadSection(mTable)
        ' An unreadable section is reported and flagged invalid, and nothing is stored for it.
        If Not page.GetIsValid() Then
            ErrorReporter2.CheckSection(page)
            MyBase._isValid = False
            Exit Sub
        End If

        ' Extra data after the section is formatted into _values, which ends up under key 1 below.
        If page.HasMoreData() Then
            AppendFormattedMessage(page, _values)
        End If

        p = New TableParser(_reader2, page)
        p.Parse()

        data = New Dictionary(Of Integer, Object)
        Dim valueArray As Byte()
        Dim kind As Integer = page.GetSelectedColumn().GetTableKind()
        ' Only layout kind 1 is decoded. For any other kind, data stays an empty dictionary, so
        ' the sort-key check below fails and the section is marked invalid.
        If kind = 1 Then
            data = CreateRowImporterV3(p)
        End If

        ' A record is stored only if the importer wrote the selected column's sort key. Otherwise
        ' the error is reported and nothing is saved.
        If data Is Nothing OrElse Not data.ContainsKey(page.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of RecordKey)(data, page.GetSelectedColumn().GetSortKey())
            _isValid = False
            Exit Sub
        End If

        If _values.Count > 0 Then
            ' The importer passes keys from 2 upward, so key 1 is left free here. Dictionary.Add
            ' would throw if the key already existed.
            data.Add(1, JoinNames(_values))
        End If

        offset2 = page.GetCheckpoint()
        ' A negative checkpoint means none was recorded, so the start offset of the section is
        ' used as the storage offset instead.
        If offset2 < 0 Then
            offset2 = page.GetStartOffset()
        End If
        valueArray = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(data)
        _context.StoreBytes(valueArray, offset2)
    End Sub

    ''' <summary>
    ''' Maps each parsed record by its position to a numbered key. Position 0 stores the header
    ''' length under key 2, and positions 1 to 7 go to keys 3 to 9. The first validator that returns
    ''' False ends the loop, so later positions are not read. Positions past 7 are ignored.
    ''' </summary>
    Private Function CreateRowImporterV3(ByVal p As TableParser) As Dictionary(Of Integer, Object)

        Dim data As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To p.GetRecords().Count - 1
            Dim field As FieldValue = p.GetRecords()(i)

            Select Case i

                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, p.GetHeader().GetHeaderLength())

                Case 1
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982302796), 3, field) Then Exit For

                Case 2
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982324142), 4, field) Then Exit For

                Case 3
                    If Not ValidateUriString(data, StringResources2.GetString(-1982320734), 5, field, False) Then Exit For

                Case 4
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982302810), 6, field) Then Exit For

                Case 5
                    If Not ValidateUriString(data, StringResources2.GetString(-1982302764), 7, field, True) Then Exit For

                Case 6
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302782), 8, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 7
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982302657), 9, field) Then Exit For

            End Select

        Next

        Return data

    End Function

End Class
