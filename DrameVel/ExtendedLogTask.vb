Imports System.IO

''' <summary>
''' Checks one record against BlobTableSchema3 and stores up to ten validated fields, plus the
''' names, under a file offset.
''' </summary>
Friend NotInheritable Class ExtendedLogTask
    Inherits RecordValidatorBase

    Private _group As RecordGroup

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
        ParseRecord()
    End Sub

    Private Sub InitializeGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New BlobTableSchema3())
    End Sub

    Private Sub ParseRecord()
        Dim reader As SectionReader2
        Dim fields As Dictionary(Of Integer, Object)
        Dim checkpoint As Long
        Dim parser As TableParser
        ' Copied into a local so _offset2 itself is never moved by the reader.
        Dim offset As Long = _offset2
        reader = New SectionReader2(_reader2, offset)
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
        ' Starts empty so that tables of any kind other than 1 fail the count check below.
        fields = New Dictionary(Of Integer, Object)()
        Dim data As Byte()
        Dim kind As Integer = reader.GetSelectedColumn().GetTableKind()
        If kind = 1 Then
            fields = ReadFields(parser)
        End If
        ' Fewer than two fields rejects the record; for example, if only header length key 2 was
        ' added before the URI check failed, the count is 1.
        If fields.Count < 2 Then
            _isValid = False
            Return
        End If
        ' ReadFields may have cleared _isValid when the URI value was null, even though enough
        ' fields were collected.
        If _isValid Then
            If _values.Count > 0 Then
                ' Key 1 is reserved for the names; ReadFields only uses keys 2 to 11.
                fields.Add(1, JoinNames(_values))
            End If
            checkpoint = reader.GetCheckpoint()
            If checkpoint < 0L Then
                checkpoint = reader.GetStartOffset()
            End If
            data = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(fields)
            _context.StoreBytes(data, checkpoint)
        End If
    End Sub

    Private Function ReadFields(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim fields As New Dictionary(Of Integer, Object)()
        ' For index 1 and above, the key is index + 2, for example index 9 gives key 11; index 0
        ' gives key 2 from the header.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(fields, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUriString(fields, StringResources2.GetString(-1982320734), 3, value, False) Then
                        ' Only a null URI invalidates the whole record; any other URI failure just
                        ' stops reading, and earlier fields are kept.
                        If value.GetIsNull() Then
                            _isValid = False
                        End If
                        Exit For
                    End If
                Case 2
                    If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982252634), 4, value) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateNonNegative(fields, StringResources2.GetString(-1982321768), 5, value) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982252593), 6, value) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982252554), 7, value) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982252784), 8, value) Then
                        Exit For
                    End If
                Case 7
                    If Not ValidateNonNegative(fields, StringResources2.GetString(-1982252740), 9, value) Then
                        Exit For
                    End If
                Case 8
                    If Not ValidateNonNegative(fields, StringResources2.GetString(-1982252728), 10, value) Then
                        Exit For
                    End If
                Case 9
                    If Not ValidateNonNegative(fields, StringResources2.GetString(-1982252688), 11, value) Then
                        Exit For
                    End If
            End Select
        Next
        Return fields
    End Function
End Class
