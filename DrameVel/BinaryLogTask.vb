Imports System.IO

''' <summary>
''' Checks one record at _offset2 against a SchemaRuleSet and, if it passes, stores its fields
''' serialized under a file offset.
''' </summary>
Friend NotInheritable Class BinaryLogTask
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
        ' The kind is set on the context before any bytes can be stored for this record.
        _context.SetKind(GetState())
        InitializeGroup()
        ParseRecord()
    End Sub

    Private Sub InitializeGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New SchemaRuleSet())
    End Sub

    Private Sub ParseRecord()
        Dim reader As New SectionReader2(_reader2, _offset2)
        reader.ReadSection(_group)
        ' A section that fails is reported, and the record is marked invalid with nothing stored.
        If Not reader.GetIsValid() Then
            ErrorReporter2.CheckSection(reader)
            _isValid = False
            Return
        End If
        If reader.HasMoreData() Then
            AppendFormattedMessage(reader, _values)
        End If
        Dim parser As New TableParser(_reader2, reader)
        parser.Parse()
        ' Exactly four values are required; any other count rejects the record before any field is
        ' read.
        If parser.GetRecords().Count <> 4 Then
            _isValid = False
            Return
        End If
        Dim fields As New Dictionary(Of Integer, Object)()
        Dim checkpoint As Long
        Dim data As Byte()
        ' Only table kind 1 reads fields; any other kind stores an empty field set, plus the names
        ' if there are any.
        Dim kind As Integer = reader.GetSelectedColumn().GetTableKind()
        If kind = 1 Then
            fields = ReadFields(parser)
        End If
        ' Nothing here means LicenseValidator rejected the parser, so the record is dropped.
        If fields Is Nothing Then
            _isValid = False
            Return
        End If
        If _values.Count > 0 Then
            ' Key 1 is reserved for the joined names, and ReadFields uses keys 2 to 5, so Add
            ' cannot hit a duplicate key.
            fields.Add(1, JoinNames(_values))
        End If
        checkpoint = reader.GetCheckpoint()
        ' A negative checkpoint means none was recorded, so the section start offset is used
        ' instead.
        If checkpoint < 0L Then
            checkpoint = reader.GetStartOffset()
        End If
        data = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(fields)
        _context.StoreBytes(data, checkpoint)
    End Sub

    Private Function ReadFields(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim validator As New LicenseValidator(parser)
        Dim fields As Dictionary(Of Integer, Object)
        Dim index As Integer
        Dim value As FieldValue
        Dim result As Dictionary(Of Integer, Object)
        If Not validator.IsValid() Then
            result = Nothing
        Else
            fields = New Dictionary(Of Integer, Object)()
            ' A failed check ends the loop but keeps the fields added so far, and the record is
            ' still stored.
            For index = 0 To parser.GetRecords().Count - 1
                value = parser.GetRecords()(index)
                Select Case index
                    Case 0
                        ' Key 2 comes from the header length, not from the value at index 0.
                        AddLongFieldIfAboveMinimum(fields, 2, parser.GetHeader().GetHeaderLength())
                    Case 1
                        If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982302833), 3, value) Then
                            Exit For
                        End If
                    Case 2
                        If Not ValidateTimestampResolution(fields, StringResources2.GetString(-1982322814), 4, value, CType(2, RENLAVO.Utilities.TimestampResolution)) Then
                            Exit For
                        End If
                    Case 3
                        If Not ValidateNonNegative(fields, StringResources2.GetString(-1982323293), 5, value) Then
                            Exit For
                        End If
                End Select
            Next
            result = fields
        End If
        Return result
    End Function
End Class
