' Parses one record region into an integer-keyed dictionary and stores its serialized bytes in the
' shared context. Parse sets the kind and builds a RecordGroup of three schemas. A scanner then
' locates a page, SectionReader2 reads that page against the group, and TableParser splits it into
' field values. The table kind of the schema the header selects picks one of three serializers,
' which map column positions to fixed keys. The result must contain the schema's sort key, or the
' record is reported and marked invalid with nothing stored; otherwise it is stored at the
' section's checkpoint or, failing that, at its start offset.
Imports System.IO

Friend NotInheritable Class VersionedRecordReader2
    Inherits RecordValidatorBase

    Private mConverter As RecordGroup
    ''' <summary>
    ''' Unlike the region size and start, _values starts empty and only collects messages while a
    ''' section is read; its entries are later joined into key 1.
    ''' </summary>
    Public Sub New(ByVal reader As BinaryReader, ByVal start As Long, ByVal size As Long, ByVal evidenceItem As DictionaryPersistence)
        MyBase._offset2 = start
        MyBase._size = size
        MyBase._reader2 = reader
        MyBase._context = evidenceItem
        MyBase._values = New List(Of String)
    End Sub

    Public Overrides Sub Parse()
        ' The kind is set first, so it is recorded even when extraction later marks the record
        ' invalid.
        MyBase._context.SetKind(GetState())

        ' PrepareConverter must run first, because ReadSection below uses mConverter and would
        ' otherwise get Nothing.
        PrepareConverter()
        ExtractReplicaFamilyAndVersionData()
    End Sub

    Private Sub PrepareConverter()
        ' The group is named with this reader's ToString text, and the three schemas are the
        ' candidates a section is read against.
        mConverter = New RecordGroup(ToString())
        mConverter.AddItem(New ExtendedSchema())
        mConverter.AddItem(New ExtendedTableSchema2())
        mConverter.AddItem(New SecondaryTableSchema2())
    End Sub

    Private Sub ExtractReplicaFamilyAndVersionData()
        Dim yReader As New OffsetScanner(MyBase._reader2, MyBase._offset2, 12)
        Dim header As SectionReader2
        Dim replicaProps As Dictionary(Of Integer, Object)
        Dim ryReader As TableParser
        Dim pageOffset As Long

        ' The page read below starts at the last offset the scanner finds from the region start,
        ' not at the region start itself.
        Dim pageId As Long = yReader.FindLastOffset(4)

        header = New SectionReader2(MyBase._reader2, pageId)
        ' Reading against the group lets the header choose the matching schema, which
        ' GetSelectedColumn returns for the kind and sort-key lookups below.
        header.ReadSection(mConverter)

        ' An invalid section is reported through CheckSection and ends the parse before any table
        ' parsing or storing happens.
        If Not header.GetIsValid() Then
            ErrorReporter2.CheckSection(header)

            MyBase._isValid = False

            Exit Sub
        End If

        ' Extra messages gathered here land in _values, which later become key 1 of the stored
        ' dictionary.
        If header.HasMoreData() Then
            AppendFormattedMessage(header, MyBase._values)
        End If

        ryReader = New TableParser(MyBase._reader2, header)
        ryReader.Parse()

        ' This empty default stays in place when the table kind is not 1, 2 or 3. It holds no sort
        ' key, so the check below rejects the record rather than storing an empty map.
        replicaProps = New Dictionary(Of Integer, Object)()

        ' Each kind has its own column layout, so the same key can come from different column
        ' positions; the serializers below carry those layouts.
        Select Case header.GetSelectedColumn().GetTableKind()
            Case (1)
                replicaProps = VersionData1Serializer(ryReader)

            Case (2)
                replicaProps = VersionData2Serializer(ryReader)

            Case (3)
                replicaProps = VersionData3Serializer(ryReader)
        End Select

        ' Because the serializers stop at the first failing column, a map cut short before the
        ' column that carries the sort key fails here. Nothing, or a map without that key, is
        ' passed to ReportError, and the record is marked invalid.
        If replicaProps Is Nothing OrElse Not replicaProps.ContainsKey(header.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of ErrorCode2)(replicaProps, header.GetSelectedColumn().GetSortKey())

            MyBase._isValid = False

            Exit Sub
        End If

        ' Key 1 is never used by any serializer, whose keys run from 2 to 21, so this Add cannot
        ' collide with an existing key.
        If MyBase._values.Count > 0 Then replicaProps.Add(1, JoinNames(MyBase._values))

        pageOffset = header.GetCheckpoint()
        ' A negative checkpoint counts as unset; for example -1 falls back to GetStartOffset, so
        ' the bytes are always stored at a non-checkpoint offset rather than a negative one.
        If pageOffset < 0 Then pageOffset = header.GetStartOffset()

        Dim hashMapData As Byte() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(replicaProps)
        ' The stored offset belongs to the parsed section, not the region start passed to the
        ' constructor.
        MyBase._context.StoreBytes(hashMapData, pageOffset)
    End Sub

    ''' <summary>
    ''' Builds the map for table kind 1, where column index n maps to key n+2 for indices 0 to 16;
    ''' for example column 4 becomes key 6. Each validator receives the map, a resource label, the
    ''' key and the field, and the first one that returns False ends the loop, keeping the keys
    ''' already added.
    ''' </summary>
    Private Function VersionData1Serializer(ByVal hased As TableParser) As Dictionary(Of Integer, Object)
        Dim keyValuePairs As New Dictionary(Of Integer, Object)()
        Dim adx As Boolean

        For colIdx As Integer = 0 To hased.GetRecords().Count - 1
            Dim columnDef As FieldValue = hased.GetRecords().Item(colIdx)

            Select Case colIdx
                Case 0
                    ' Column 0 ignores its own field and passes the header length;
                    ' AddLongFieldIfAboveMinimum decides whether key 2 is kept.
                    AddLongFieldIfAboveMinimum(keyValuePairs, 2, hased.GetHeader().GetHeaderLength())

                Case 1
                    Dim itemId As Integer = 3
                    ' The trailing False is passed through as the URI check's option for key 3.
                    adx = ValidateUriString(keyValuePairs, StringResources2.GetString(-1982320734), itemId, columnDef, False)
                    If Not adx Then
                        Exit For
                    End If

                Case 2
                    Dim itemId As Integer = 4
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982324142), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 3
                    Dim itemId As Integer = 5
                    ' The 1 passed here is ValidateUtf8Length's bound argument for key 5.
                    adx = ValidateUtf8Length(keyValuePairs, StringResources2.GetString(-1982301712), itemId, columnDef, 1)
                    If Not adx Then
                        Exit For
                    End If

                Case 4
                    Dim itemId As Integer = 6
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982321768), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 5
                    Dim itemId As Integer = 7
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982321758), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 6
                    Dim itemId As Integer = 8
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982301727), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 7
                    Dim itemId As Integer = 9
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982302676), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 8
                    Dim itemId As Integer = 10
                    ' The result is discarded, so a failing key 10 does not stop the remaining
                    ' columns.
                    ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301923), itemId, columnDef)

                Case 9
                    Dim itemId As Integer = 11
                    ' Key 11 is validated as a timestamp at microsecond resolution.
                    adx = ValidateTimestampResolution(keyValuePairs, StringResources2.GetString(-1982301942), itemId, columnDef, RENLAVO.Utilities.TimestampResolution.Microseconds)
                    If Not adx Then
                        Exit For
                    End If

                Case 10
                    Dim itemId As Integer = 12
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982320865), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 11
                    Dim itemId As Integer = 13
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982301904), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 12
                    Dim itemId As Integer = 14
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982301916), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 13
                    Dim itemId As Integer = 15
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982328083), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 14
                    Dim itemId As Integer = 16
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301867), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 15
                    Dim itemId As Integer = 17
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982327733), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 16
                    Dim itemId As Integer = 18
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301827), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                ' Columns past index 16 are read but contribute nothing.
                Case Else
            End Select
        Next

        ' The map may be partial after an early stop; the caller's sort-key check decides whether
        ' it is stored.
        Return keyValuePairs
    End Function

    ''' <summary>
    ''' Builds the map for table kind 2. Indices 0 to 6 map to keys 2 to 8 as in kind 1, but key 9
    ''' has no column. From index 7 the key is n+3, so column 12 becomes key 15 and column 18
    ''' becomes key 21, adding keys 19 to 21.
    ''' </summary>
    Private Function VersionData2Serializer(ByVal hased As TableParser) As Dictionary(Of Integer, Object)
        Dim keyValuePairs As New Dictionary(Of Integer, Object)()
        Dim adx As Boolean

        For colIdx As Integer = 0 To hased.GetRecords().Count - 1
            Dim columnDef As FieldValue = hased.GetRecords().Item(colIdx)

            Select Case colIdx
                Case 0
                    AddLongFieldIfAboveMinimum(keyValuePairs, 2, hased.GetHeader().GetHeaderLength())

                Case 1
                    Dim itemId As Integer = 3
                    adx = ValidateUriString(keyValuePairs, StringResources2.GetString(-1982320734), itemId, columnDef, False)
                    If Not adx Then
                        Exit For
                    End If

                Case 2
                    Dim itemId As Integer = 4
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982324142), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 3
                    Dim itemId As Integer = 5
                    adx = ValidateUtf8Length(keyValuePairs, StringResources2.GetString(-1982301712), itemId, columnDef, 1)
                    If Not adx Then
                        Exit For
                    End If

                Case 4
                    Dim itemId As Integer = 6
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982321768), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If


                Case 5
                    Dim itemId As Integer = 7
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982321758), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 6
                    Dim itemId As Integer = 8
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982301727), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 7
                    Dim itemId As Integer = 10
                    ' The result is ignored, so a failing key 10 never ends the loop.
                    ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301923), itemId, columnDef)

                Case 8
                    Dim itemId As Integer = 11
                    adx = ValidateTimestampResolution(keyValuePairs, StringResources2.GetString(-1982301942), itemId, columnDef, RENLAVO.Utilities.TimestampResolution.Microseconds)
                    If Not adx Then
                        Exit For
                    End If

                Case 9
                    Dim itemId As Integer = 12
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982320865), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 10
                    Dim itemId As Integer = 13
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982301904), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 11
                    Dim itemId As Integer = 14
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982301916), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 12
                    Dim itemId As Integer = 15
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982328083), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 13
                    Dim itemId As Integer = 16
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301867), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 14
                    Dim itemId As Integer = 17
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982327733), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 15
                    Dim itemId As Integer = 18
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301827), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 16
                    Dim itemId As Integer = 19
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982301843), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 17
                    Dim itemId As Integer = 20
                    ' This result is ignored as well, so key 20 cannot stop the following column,
                    ' key 21.
                    ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982306669), itemId, columnDef)

                Case 18
                    Dim itemId As Integer = 21
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982306684), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                ' Columns past index 18 are read but ignored.
                Case Else
            End Select
        Next

        Return keyValuePairs
    End Function

    ''' <summary>
    ''' Builds the map for table kind 3, which follows kind 2's layout except that columns 14 and 15
    ''' are swapped. Column 14 feeds key 18 and column 15 feeds key 17, so each key keeps the same
    ''' label and validator as in kind 2.
    ''' </summary>
    Private Function VersionData3Serializer(ByVal hased As TableParser) As Dictionary(Of Integer, Object)
        Dim keyValuePairs As New Dictionary(Of Integer, Object)()
        Dim adx As Boolean

        For colIdx As Integer = 0 To hased.GetRecords().Count - 1
            Dim columnDef As FieldValue = hased.GetRecords().Item(colIdx)

            Select Case colIdx
                Case 0
                    AddLongFieldIfAboveMinimum(keyValuePairs, 2, hased.GetHeader().GetHeaderLength())

                Case 1
                    Dim itemId As Integer = 3
                    adx = ValidateUriString(keyValuePairs, StringResources2.GetString(-1982320734), itemId, columnDef, False)
                    If Not adx Then
                        Exit For
                    End If

                Case 2
                    Dim itemId As Integer = 4
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982324142), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 3
                    Dim itemId As Integer = 5
                    adx = ValidateUtf8Length(keyValuePairs, StringResources2.GetString(-1982301712), itemId, columnDef, 1)
                    If Not adx Then
                        Exit For
                    End If

                Case 4
                    Dim itemId As Integer = 6
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982321768), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 5
                    Dim itemId As Integer = 7
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982321758), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 6
                    Dim itemId As Integer = 8
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982301727), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 7
                    Dim itemId As Integer = 10
                    ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301923), itemId, columnDef)

                Case 8
                    Dim itemId As Integer = 11
                    adx = ValidateTimestampResolution(keyValuePairs, StringResources2.GetString(-1982301942), itemId, columnDef, RENLAVO.Utilities.TimestampResolution.Microseconds)
                    If Not adx Then
                        Exit For
                    End If

                Case 9
                    Dim itemId As Integer = 12
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982320865), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 10
                    Dim itemId As Integer = 13
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982301904), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 11
                    Dim itemId As Integer = 14
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982301916), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 12
                    Dim itemId As Integer = 15
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982328083), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 13
                    Dim itemId As Integer = 16
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301867), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 14
                    Dim itemId As Integer = 18
                    ' Key 18 comes before key 17 in this layout; the keys, not the column order,
                    ' keep the values aligned with the other kinds.
                    adx = ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982301827), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 15
                    Dim itemId As Integer = 17
                    adx = ValidateNonNegative(keyValuePairs, StringResources2.GetString(-1982327733), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 16
                    Dim itemId As Integer = 19
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982301843), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case 17
                    Dim itemId As Integer = 20
                    ' The result is ignored, as in kind 2, so key 20 does not stop the loop.
                    ValidateStringOrBlob(keyValuePairs, StringResources2.GetString(-1982306669), itemId, columnDef)

                Case 18
                    Dim itemId As Integer = 21
                    adx = ValidateBooleanFlag(keyValuePairs, StringResources2.GetString(-1982306684), itemId, columnDef)
                    If Not adx Then
                        Exit For
                    End If

                Case Else
            End Select
        Next

        ' As with the other kinds, an early stop returns a partial map, and the caller's sort-key
        ' check decides whether it is kept.
        Return keyValuePairs
    End Function

End Class
