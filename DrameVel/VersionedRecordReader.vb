''' <summary>
''' Reads the records of a table section in one of its versioned layouts
''' </summary>
Friend NotInheritable Class VersionedRecordReader

    Inherits RecordValidatorBase

    ''' <summary>
    ''' Holds the three schemas a section may match. CreateImporterTable must fill it before Create
    ''' reads a section.
    ''' </summary>
    Private mTable As RecordGroup

    ''' <param name="inStream">Binary stream to read from</param>
    ''' <param name="inStart">Start offset</param>
    Public Sub New(ByVal inStream As IO.BinaryReader, ByVal inStart As Long, ByVal inEnd As Long, ByVal inTarget As DictionaryPersistence)
        MyBase.New()
        _offset2 = inStart
        ' The end offset is kept exactly as given; no length is derived from inStart.
        _size = inEnd
        _reader2 = inStream
        _context = inTarget
        _values = New List(Of String)
    End Sub

    ''' <summary>
    ''' Parse the section and store the record
    ''' </summary>
    Public Overrides Sub Parse()
        ' The kind is set before reading, so the store receives it even when the section proves
        ' invalid.
        _context.SetKind(GetState())
        CreateImporterTable()
        Create()
    End Sub

    Private Sub CreateImporterTable()
        ' All three schemas are offered to ReadSection. The table kind that Create switches on is
        ' then read from the column it selects.
        mTable = New RecordGroup(ToString())
        mTable.AddItem(New DatabaseSchema())
        mTable.AddItem(New DefaultTableSchema())
        mTable.AddItem(New IndexTableSchema())
    End Sub

    Private Sub Create()
        Dim ri As OffsetScanner = New OffsetScanner(_reader2, _offset2, 8)
        Dim page As SectionReader2
        Dim data As Dictionary(Of Integer, Object)
        Dim p As TableParser
        Dim offset2 As Long
        ' The scanner is seeded with the start offset from the constructor. The offset it returns
        ' is where the section itself is read.
        Dim offset As Long = ri.FindLastOffset(3)

        page = New SectionReader2(_reader2, offset)
        page.ReadSection(mTable)
        ' An unreadable section is reported and flagged invalid, and nothing is stored.
        If Not page.GetIsValid() Then
            ErrorReporter2.CheckSection(page)
            MyBase._isValid = False
            Exit Sub
        End If

        ' Extra data after the section is formatted into _values, which later goes under key 1.
        If page.HasMoreData() Then
            AppendFormattedMessage(page, _values)
        End If

        p = New TableParser(_reader2, page)
        p.Parse()

        data = New Dictionary(Of Integer, Object)
        ' Kinds 1, 2 and 3 each pick their importer. For any other kind, data stays the empty
        ' dictionary, and no sort-key check follows, so a record with no fields, or with only key
        ' 1, is still stored.
        Select Case page.GetSelectedColumn().GetTableKind()
            Case 1
                data = CreateRowImporterKind1(p)
            Case 2
                data = CreateRowImporterKind2(p)
            Case 3
                data = CreateRowImporterKind3(p)
        End Select

        ' Every importer starts at key 2, so key 1 is free. Dictionary.Add would throw on a
        ' duplicate.
        If _values.Count > 0 Then
            data.Add(1, JoinNames(_values))
        End If

        offset2 = page.GetCheckpoint()
        ' A negative checkpoint means none was recorded, so the section start offset is used
        ' instead.
        If offset2 < 0 Then
            offset2 = page.GetStartOffset()
        End If
        Dim valueArray As Byte() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(data)
        _context.StoreBytes(valueArray, offset2)
    End Sub

    ''' <summary>
    ''' Layout kind 1 stores the header length under key 2 for position 0. Positions 1 to 8 then go
    ''' to keys 3, 4, 5, 9, 12, 13, 14 and 15. Keys line up across all three layouts, so a key
    ''' carries the same resource name whatever the kind. Keys 6 to 8, 10 and 11 stay unset here.
    ''' </summary>
    Private Function CreateRowImporterKind1(ByVal p As TableParser) As Dictionary(Of Integer, Object)

        Dim data As New Dictionary(Of Integer, Object)

        ' The first validator returning False ends the loop, so later positions are not read.
        ' Positions beyond the last case are ignored.
        For i As Integer = 0 To p.GetRecords().Count - 1
            Dim field As FieldValue = p.GetRecords()(i)

            Select Case i

                Case 0
                    ' The field value at position 0 is not read; key 2 comes from the parsed
                    ' header length instead.
                    AddLongFieldIfAboveMinimum(data, 2, p.GetHeader().GetHeaderLength())

                Case 1
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982324142), 3, field) Then Exit For

                Case 2
                    If Not ValidateUriString(data, StringResources2.GetString(-1982320734), 4, field, False) Then Exit For

                Case 3
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982323293), 5, field) Then Exit For

                Case 4
                    ' The record at index 4 lands under key 9, not 6. This matches key 9 in kinds
                    ' 2 and 3.
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982322814), 9, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 5
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302625), 12, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 6
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302643), 13, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 7
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 14, field) Then Exit For

                Case 8
                    If Not ValidateBooleanFlag(data, StringResources2.GetString(-1982302598), 15, field) Then Exit For

            End Select

        Next

        Return data

    End Function

    ''' <summary>
    ''' Kind 2 adds one field to kind 1: position 4 goes to key 8, shifting the rest one place
    ''' later. Positions 5 to 9 therefore map to keys 9, 12, 13, 14 and 15.
    ''' </summary>
    Private Function CreateRowImporterKind2(ByVal p As TableParser) As Dictionary(Of Integer, Object)

        Dim data As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To p.GetRecords().Count - 1
            Dim field As FieldValue = p.GetRecords()(i)

            Select Case i

                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, p.GetHeader().GetHeaderLength())

                Case 1
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982324142), 3, field) Then Exit For

                Case 2
                    If Not ValidateUriString(data, StringResources2.GetString(-1982320734), 4, field, False) Then Exit For

                Case 3
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982323293), 5, field) Then Exit For

                Case 4
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982302676), 8, field) Then Exit For

                Case 5
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982322814), 9, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 6
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302625), 12, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 7
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302643), 13, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 8
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 14, field) Then Exit For

                Case 9
                    If Not ValidateBooleanFlag(data, StringResources2.GetString(-1982302598), 15, field) Then Exit For

            End Select

        Next

        Return data

    End Function

    ''' <summary>
    ''' Kind 3 fills every key from 2 to 15. Positions 4 to 6 map to keys 6 to 8, positions 7 to 11
    ''' map to keys 9 to 13, and positions 12 and 13 map to keys 14 and 15.
    ''' </summary>
    Private Function CreateRowImporterKind3(ByVal p As TableParser) As Dictionary(Of Integer, Object)

        Dim data As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To p.GetRecords().Count - 1
            Dim field As FieldValue = p.GetRecords()(i)

            Select Case i

                Case 0
                    AddLongFieldIfAboveMinimum(data, 2, p.GetHeader().GetHeaderLength())

                Case 1
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982324142), 3, field) Then Exit For

                Case 2
                    If Not ValidateUriString(data, StringResources2.GetString(-1982320734), 4, field, False) Then Exit For

                Case 3
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982323293), 5, field) Then Exit For

                Case 4
                    ' Keys 6 and 7 appear only in this layout, as do keys 10 and 11 at positions 8
                    ' and 9.
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982302246), 6, field) Then Exit For

                Case 5
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982302257), 7, field) Then Exit For

                Case 6
                    If Not ValidateNonNegative(data, StringResources2.GetString(-1982302676), 8, field) Then Exit For

                Case 7
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982322814), 9, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 8
                    ' Every timestamp field in all three layouts is validated with microsecond
                    ' resolution.
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302221), 10, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 9
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302238), 11, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 10
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302625), 12, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 11
                    If Not ValidateTimestampResolution(data, StringResources2.GetString(-1982302643), 13, field, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For

                Case 12
                    If Not ValidateStringOrBlob(data, StringResources2.GetString(-1982320865), 14, field) Then Exit For

                Case 13
                    If Not ValidateBooleanFlag(data, StringResources2.GetString(-1982302598), 15, field) Then Exit For

            End Select

        Next

        Return data

    End Function

End Class
