' Reads one table section through a BinaryReader, checks its columns and hands the result to a
' DictionaryPersistence as a serialized dictionary with integer keys. Parse sets the context's
' kind and builds the record group. It then scans for the section's offset, reads the section
' against that group and parses its records with TableParser. The selected column's table kind, 1
' to 7, picks one of seven layouts that map record positions to dictionary keys through Validate
' calls, stopping at the first False. The result is stored only when it holds the selected
' column's sort key; otherwise an error is reported and _isValid is set to False.
Imports System.IO
Imports RENLAVO.Utilities

''' <summary>
''' Reads a table section and renders its validated fields to a serialized dictionary.
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class RecordSetLoader
    Inherits RecordValidatorBase


#Region "Construction"

    ''' <summary>
    ''' Only stores its arguments; nothing is read until Parse. _values starts empty and collects
    ''' the text that ReadAndRenderRecords later stores under key 1.
    ''' </summary>
    Public Sub New(ReaderFile As BinaryReader, fileOffset As Long, fileSize As Long, chunkMgr As DictionaryPersistence)
        _offset2 = fileOffset
        _size = fileSize
        _reader2 = ReaderFile
        _context = chunkMgr
        _values = New List(Of String)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Reads the section and stores the rendered dictionary via <see cref="DictionaryPersistence"></see>.
    ''' </summary>
    Public Overrides Sub Parse()
        ' The context's kind is set before anything is read, so it stays set even when the section
        ' later proves invalid.
        _context.SetKind(GetState())
        ' Order matters: the group must exist before ReadAndRenderRecords, because ReadSection is
        ' given m_RecordGroup and would otherwise receive Nothing.
        CreateRecordGroup()
        ReadAndRenderRecords()
    End Sub

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Each call builds a new group named by this object's ToString, so a second Parse starts from
    ''' a fresh group; the seven schema items are added in a fixed order.
    ''' </summary>
    Private Sub CreateRecordGroup()
        m_RecordGroup = New RecordGroup(ToString())
        m_RecordGroup.AddItem(New SmallTableDefinition())
        m_RecordGroup.AddItem(New ParamTableSchema())
        m_RecordGroup.AddItem(New FileHeaderSchema())
        m_RecordGroup.AddItem(New PrimaryTableDefinition())
        m_RecordGroup.AddItem(New FormatDefinition())
        m_RecordGroup.AddItem(New ColumnTableSchema())
        m_RecordGroup.AddItem(New ColumnRuleSet())
    End Sub

    ''' <summary>
    ''' Runs the read pipeline and stores one serialized chunk; both early returns clear _isValid
    ''' and store nothing.
    ''' </summary>
    Private Sub ReadAndRenderRecords()
        Dim section As SectionReader2
        Dim chunkDataDictionary As Dictionary(Of Integer, Object)
        Dim tableParser As TableParser
        Dim chunkDataStructSize = 14

        ' Read the file structure.
        Dim scanner As New OffsetScanner(_reader2, _offset2, chunkDataStructSize)
        ' 14 is passed to OffsetScanner as its structure size; the scanner's data length becomes
        ' the section's start offset and its LastIndex the third SectionReader2 argument.
        Dim sectionOffset As Long = scanner.GetDataLength()
        section = New SectionReader2(_reader2, sectionOffset, scanner.LastIndex())
        section.ReadSection(m_RecordGroup)

        ' This means that reading of info was not valid - must skip chunk rendering!!!
        If Not section.GetIsValid() Then
            ' An invalid section is reported and the method returns before TableParser runs, so
            ' the context receives no bytes for it.
            ErrorReporter2.CheckSection(section)
            _isValid = False
            Return
        End If

        If section.HasMoreData() Then
            ' When the section has more data, AppendFormattedMessage receives _values; whatever it
            ' adds is joined into key 1 below.
            AppendFormattedMessage(section, _values)
        End If

        tableParser = New TableParser(_reader2, section)
        ' The layouts below read the parsed records by position and take key 2's value from the
        ' parser's header length.
        tableParser.Parse()

        ' The empty default remains only for a table kind outside 1 to 7; it cannot contain the
        ' sort key, so such a kind always ends in the missing-key error below.
        chunkDataDictionary = New Dictionary(Of Integer, Object)
        ' Across the seven layouts each key from 3 to 19 is always paired with the same resource
        ' name and validator; what differs per kind is the column position.
        Select Case section.GetSelectedColumn().GetTableKind()
            Case 1
                chunkDataDictionary = CreateVersion1ChunkDictionary(tableParser)
            Case 2
                chunkDataDictionary = CreateVersion2ChunkDictionary(tableParser)
            Case 3
                chunkDataDictionary = CreateVersion3ChunkDictionary(tableParser)
            Case 4
                chunkDataDictionary = CreateVersion4ChunkDictionary(tableParser)
            Case 5
                chunkDataDictionary = CreateVersion5ChunkDictionary(tableParser)
            Case 6
                chunkDataDictionary = CreateVersion6ChunkDictionary(tableParser)
            Case 7
                chunkDataDictionary = CreateVersion7ChunkDictionary(tableParser)
        End Select

        ' A layout may stop early and return a partial dictionary, which is accepted only if the
        ' sort key was written. Example: with sort key 9, a kind 1 table that fails at column 3
        ' never reaches column 4, so key 9 is missing and the error path runs.
        If chunkDataDictionary Is Nothing OrElse Not chunkDataDictionary.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of MissingKeyError)(chunkDataDictionary, section.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If

        If _values.Count > 0 Then
            ' None of the seven layouts passes key 1 to a validator; Dictionary.Add throws if the
            ' key already exists.
            chunkDataDictionary.Add(1, JoinNames(_values))
        End If
        'Render to chunk
        Dim allFileOffset As Long = If(section.GetCheckpoint() < 0L, section.GetStartOffset(), section.GetCheckpoint())
        Dim recordChunk As Byte() = Serialization.DictionarySerializer.Serialize(chunkDataDictionary)
        ' The serialized bytes go to the context together with that offset; this is the only store
        ' this class makes.
        _context.StoreBytes(recordChunk, allFileOffset)

    End Sub

    ''' <summary>
    ''' Kind 1 layout: columns 1 to 8 map to keys 6, 7, 8, 9, 10, 11, 13 and 14, so keys 3, 4, 5 and
    ''' 12 are never written and columns past 8 are ignored. The loop runs over the record count, so
    ''' a short record simply writes fewer keys.
    ''' </summary>
    Private Function CreateVersion1ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    ' Column 0's own value is replaced by the header length before it is checked
                    ' as a microsecond timestamp under key 2; its result is not tested, so a
                    ' failure here does not end the loop.
                    flatInfo.SetRawValue(fileInstance.GetHeader().GetHeaderLength())
                    ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982320676), 2, flatInfo, TimestampResolution.Microseconds)
                Case 1
                    ' Each False result ends the loop at once, so later columns are skipped and
                    ' the dictionary keeps only what was written before.
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 2
                    ' Key 7 is checked by byte length and key 8 by UTF-8 length; every
                    ' ValidateUtf8Length call passes 0 as its last argument.
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 4
                    ' Key 9 is read as an optional prefixed string in every layout.
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 5
                    ' Key 10 is checked with millisecond resolution, and keys 11 and 12 with
                    ' microsecond resolution, in every layout that has them.
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 7
                    ' Keys 13 and 14 are boolean flags and always close the shared block that runs
                    ' from key 6 to key 14.
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Kind 2 layout: column 1 goes to key 3, and columns 2 to 10 map to keys 6 to 14 in order,
    ''' which adds key 12 compared with kind 1.
    ''' </summary>
    Private Function CreateVersion2ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    ' The record's own value at column 0 is not used here, and no result is
                    ' checked, so this step never stops the loop.
                    AddLongFieldIfAboveMinimum(returnDictionary, 2, fileInstance.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982300422), 3, flatInfo, 0) Then
                        Exit For
                    End If
                Case 2
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300435), 12, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 10
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Kind 3 layout: like kind 2, but columns 2 and 3 insert keys 4 and 5 before the shared block,
    ''' which shifts keys 6 to 14 to columns 4 to 12. Example: a 6-column record writes at most keys
    ''' 2 to 7.
    ''' </summary>
    Private Function CreateVersion3ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    ' Kinds 2 to 7 all fill key 2 this way, from the header rather than from the
                    ' record.
                    AddLongFieldIfAboveMinimum(returnDictionary, 2, fileInstance.GetHeader().GetHeaderLength())
                Case 1
                    ' Key 3 is checked as a UTF-8 length with last argument 0, like key 8.
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982300422), 3, flatInfo, 0) Then
                        Exit For
                    End If
                Case 2
                    ' Key 4 is range-checked with bounds -2 and 0, while key 5 in the next column
                    ' only has to be non-negative.
                    If Not ValidateLongRange(returnDictionary, StringResources2.GetString(-1982300642), 4, flatInfo, -2L, 0L) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300662), 5, flatInfo) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 10
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300435), 12, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 11
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 12
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Kind 4 layout: column 2 adds key 15, columns 3 to 11 carry keys 6 to 14, and keys 4 and 5
    ''' move to the last two columns, 12 and 13. A record of 12 columns therefore never writes keys
    ''' 4 or 5.
    ''' </summary>
    Private Function CreateVersion4ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    AddLongFieldIfAboveMinimum(returnDictionary, 2, fileInstance.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982300422), 3, flatInfo, 0) Then
                        Exit For
                    End If
                Case 2
                    ' Key 15 first appears in kind 4 and is validated like key 6, as a string or
                    ' blob.
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982300621), 15, flatInfo) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300435), 12, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 10
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 11
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
                Case 12
                    ' Keys 4 and 5 keep their kind 3 checks but come after the flags here, so a
                    ' loop that stops anywhere in columns 2 to 11 leaves both unwritten.
                    If Not ValidateLongRange(returnDictionary, StringResources2.GetString(-1982300642), 4, flatInfo, -2L, 0L) Then
                        Exit For
                    End If
                Case 13
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300662), 5, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Kind 5 layout: same as kind 4 up to column 11; column 12 then gives key 5 without the
    ''' range-checked key 4, and columns 13 and 14 add keys 16 and 17.
    ''' </summary>
    Private Function CreateVersion5ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    AddLongFieldIfAboveMinimum(returnDictionary, 2, fileInstance.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982300422), 3, flatInfo, 0) Then
                        Exit For
                    End If
                Case 2
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982300621), 15, flatInfo) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300435), 12, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 10
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 11
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
                Case 12
                    ' Kind 5 has no key 4 column; key 5 keeps its non-negative check.
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300662), 5, flatInfo) Then
                        Exit For
                    End If
                Case 13
                    ' Keys 16 and 17 are new in kind 5, and each is checked only as non-negative.
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300584), 16, flatInfo) Then
                        Exit For
                    End If
                Case 14
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300599), 17, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Kind 6 layout: there is no key 3 column, so key 15 moves to column 1 and keys 6 to 14 to
    ''' columns 2 to 10. Columns 11 to 14 give keys 5, 16, 17 and 18, and column 15 gives a boolean
    ''' under key 19.
    ''' </summary>
    Private Function CreateVersion6ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    AddLongFieldIfAboveMinimum(returnDictionary, 2, fileInstance.GetHeader().GetHeaderLength())
                Case 1
                    ' Without a key 3 column, the first validated column in kind 6 is key 15.
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982300621), 15, flatInfo) Then
                        Exit For
                    End If
                Case 2
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300435), 12, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 10
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
                Case 11
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300662), 5, flatInfo) Then
                        Exit For
                    End If
                Case 12
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300584), 16, flatInfo) Then
                        Exit For
                    End If
                Case 13
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300599), 17, flatInfo) Then
                        Exit For
                    End If
                Case 14
                    ' Key 18 appears from kind 6 on.
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300549), 18, flatInfo) Then
                        Exit For
                    End If
                Case 15
                    ' Key 19 is a boolean flag, checked the same way as keys 13 and 14.
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300565), 19, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Kind 7 layout: same as kind 6 except that key 17 is dropped, so columns 11 to 13 give keys
    ''' 5, 16 and 18, and the boolean key 19 moves up to column 14.
    ''' </summary>
    Private Function CreateVersion7ChunkDictionary(fileInstance As TableParser) As Dictionary(Of Integer, Object)
        Dim returnDictionary As New Dictionary(Of Integer, Object)

        For columnIndex As Integer = 0 To fileInstance.GetRecords().Count - 1
            Dim flatInfo As FieldValue = fileInstance.GetRecords().Item(columnIndex)

            Select Case columnIndex
                Case 0
                    AddLongFieldIfAboveMinimum(returnDictionary, 2, fileInstance.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982300621), 15, flatInfo) Then
                        Exit For
                    End If
                Case 2
                    If Not ValidateStringOrBlob(returnDictionary, StringResources2.GetString(-1982323868), 6, flatInfo) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateStringByteLength(returnDictionary, StringResources2.GetString(-1982316550), 7, flatInfo) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateUtf8Length(returnDictionary, StringResources2.GetString(-1982327437), 8, flatInfo, 0) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateOptionalPrefixedString(returnDictionary, StringResources2.GetString(-1982324591), 9, flatInfo) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300486), 10, flatInfo, TimestampResolution.Milliseconds) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300503), 11, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateTimestampResolution(returnDictionary, StringResources2.GetString(-1982300435), 12, flatInfo, TimestampResolution.Microseconds) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300454), 13, flatInfo) Then
                        Exit For
                    End If
                Case 10
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300469), 14, flatInfo) Then
                        Exit For
                    End If
                Case 11
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300662), 5, flatInfo) Then
                        Exit For
                    End If
                Case 12
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300584), 16, flatInfo) Then
                        Exit For
                    End If
                Case 13
                    ' With key 17 absent in kind 7, key 18 directly follows key 16.
                    If Not ValidateNonNegative(returnDictionary, StringResources2.GetString(-1982300549), 18, flatInfo) Then
                        Exit For
                    End If
                Case 14
                    If Not ValidateBooleanFlag(returnDictionary, StringResources2.GetString(-1982300565), 19, flatInfo) Then
                        Exit For
                    End If
            End Select
        Next

        Return returnDictionary
    End Function

#End Region

#Region "Read variables"

    ''' <summary>
    ''' Created by CreateRecordGroup and passed to ReadSection; it is Nothing until Parse runs.
    ''' </summary>
    Private m_RecordGroup As RecordGroup

#End Region

End Class
