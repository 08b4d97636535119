''' <summary>
''' Parses one metadata record from a binary stream into a dictionary keyed by integer. When enough
''' fields are present, it serializes that dictionary and stores the bytes in the owning persistence
''' object. Parse sets the context kind and builds a record group with a header rule set. It then
''' reads the section, its table records and any extra messages. Any validation failure clears
''' _isValid and skips storing.
''' </summary>
Friend NotInheritable Class MetadataRecordWriter
    Inherits RecordValidatorBase

    Public Sub New(reader As System.IO.BinaryReader, dataLeft As Long, dataRight As Long, parent As DictionaryPersistence)
        _offset2 = dataLeft
        _size = dataRight
        _reader2 = reader
        _context = parent
        _values = New List(Of String)
    End Sub

    Public Overrides Sub Parse()

        _context.SetKind(GetState())
        CreateRecordGroup()
        ParseBlock()

    End Sub

    Private Sub CreateRecordGroup()
        Me.ConfigFolder = New RecordGroup(ToString())
        Me.ConfigFolder.AddItem(New HeaderRuleSet())
    End Sub

    Private Sub ParseBlock()

        Dim sb As New OffsetScanner(_reader2, _offset2, 8)

        ' The section is read from an offset found by scanning forward from the record's start
        ' offset.
        Dim folder As New SectionReader2(_reader2, sb.FindLastOffset(6))
        folder.ReadSection(Me.ConfigFolder)

        ' An invalid section is reported and ends parsing before the table is read, so nothing is
        ' stored.
        If Not folder.GetIsValid() Then
            ErrorReporter2.CheckSection(folder)
            _isValid = False
            Exit Sub
        End If

        If folder.HasMoreData() Then
            AppendFormattedMessage(folder, _values)
        End If

        Dim oc As New TableParser(_reader2, folder)
        oc.Parse()

        Dim ObjectList As New Dictionary(Of Integer, Object)

        ' Only table kind 1 has its fields read. Any other kind leaves the dictionary with at most
        ' key 1, so it fails the count check below.
        Dim octet_len As Integer = folder.GetSelectedColumn().GetTableKind()
        If octet_len = 1 Then
            ObjectList = ParseFields(oc)
        End If

        If _values.Count > 0 Then
            ' Key 1 holds all collected messages joined together; keys 2 and up come from
            ' ParseFields.
            ObjectList.Add(1, JoinNames(_values))
        End If

        ' The count includes key 1, so the joined messages can make up one of the nine required
        ' entries.
        If ObjectList.Count < 9 Then
            _isValid = False
            Exit Sub
        End If

        Dim ByteSize As Long = folder.GetCheckpoint()
        ' A negative checkpoint falls back to the section's start offset as the storage position.
        If ByteSize < 0 Then ByteSize = folder.GetStartOffset()

        ' Cache for later save to database table(s)
        Dim data() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(ObjectList)
        _context.StoreBytes(data, ByteSize)

    End Sub

    ''' <summary>
    ''' Maps record position pos to dictionary key pos + 2, so positions 0 to 10 fill keys 2 to 12.
    ''' A validator returning False ends the loop and leaves later fields unread. Records beyond
    ''' position 10 are skipped.
    ''' </summary>
    Private Function ParseFields(oc As TableParser) As Dictionary(Of Integer, Object)

        Dim s As New Dictionary(Of Integer, Object)

        For pos As Integer = 0 To oc.GetRecords().Count - 1
            Dim y As FieldValue = oc.GetRecords()(pos)

            Select Case pos
                Case 0
                    ' Position 0 stores the header length instead of the record's own value.
                    AddLongFieldIfAboveMinimum(s, 2, oc.GetHeader().GetHeaderLength())

                Case 1
                    If Not ValidateNonNegative(s, StringResources2.GetString(-1982301797), 3, y) Then Exit For

                Case 2
                    If Not ValidateNonNegative(s, StringResources2.GetString(-1982327531), 4, y) Then Exit For

                Case 3
                    If Not ValidateNonNegative(s, StringResources2.GetString(-1982302720), 5, y) Then Exit For

                Case 4
                    ' Allows -1 as well as any non-negative Int32, so the CInt below cannot
                    ' overflow. A value of -1 adds a message to _values, which ParseBlock later
                    ' stores under key 1.
                    If Not ValidateLongRange(s, StringResources2.GetString(-1982302657), 6, y, -1L, 2147483647L) Then Exit For
                    If CInt(y.GetRawValue()) = -1 Then
                        _values.Add(String.Format(ErrorMessages.GetMessage09(), StringResources2.GetString(-1982302657)))
                    End If

                Case 5
                    If Not ValidateStringOrBlob(s, StringResources2.GetString(-1982324142), 7, y) Then Exit For

                Case 6
                    If Not ValidateTimestampResolution(s, StringResources2.GetString(-1982301820), 8, y, RENLAVO.Utilities.TimestampResolution.Nanoseconds) Then Exit For

                Case 7
                    If Not ValidateTimestampResolution(s, StringResources2.GetString(-1982301772), 9, y, RENLAVO.Utilities.TimestampResolution.Nanoseconds) Then Exit For

                Case 8
                    If Not ValidateStringOrBlob(s, StringResources2.GetString(-1982320865), 10, y) Then Exit For

                Case 9
                    If Not ValidateNonNegative(s, StringResources2.GetString(-1982301735), 11, y) Then Exit For

                Case 10
                    If Not ValidateNonNegative(s, StringResources2.GetString(-1982301752), 12, y) Then Exit For

            End Select
        Next

        Return s

    End Function

#Region "Toolbox"

    Private ConfigFolder As RecordGroup

#End Region

End Class
