Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Parses one record at _offset2 against SecondaryTableSchema3 and stores its checked fields as a
''' serialized dictionary with integer keys.
''' </summary>
Friend NotInheritable Class DictionaryRecordExtractor : Inherits RecordValidatorBase

    Private _group As RecordGroup

    Public Sub New(reader As BinaryReader, offset As Long, size As Long, context As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = context
        _values = New List(Of String)
    End Sub

    ''' <summary>
    ''' SetKind runs before anything is read. BuildGroup must come before ReadRecord, because
    ''' ReadRecord hands _group to ReadSection.
    ''' </summary>
    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        BuildGroup()
        ReadRecord()
    End Sub

    Private Sub BuildGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New SecondaryTableSchema3())
    End Sub

    Private Sub ReadRecord()
        Dim reader As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim checkpoint As Long
        Dim parser As TableParser
        Dim startOffset As Long = _offset2
        reader = New SectionReader2(_reader2, startOffset)
        reader.ReadSection(_group)
        ' If the section fails, it is reported and the record is marked invalid, and nothing is
        ' stored.
        If Not reader.GetIsValid() Then
            ErrorReporter2.CheckSection(reader)
            _isValid = False
            Return
        End If
        ' Leftover section data is collected into _values, and is stored later under key 1.
        If reader.HasMoreData() Then
            AppendFormattedMessage(reader, _values)
        End If
        parser = New TableParser(_reader2, reader)
        parser.Parse()
        values = New Dictionary(Of Integer, Object)
        Dim data As Byte()
        Dim tableKind As Integer = reader.GetSelectedColumn().GetTableKind()
        ' Only table kind 1 yields field values. Any other kind still stores a dictionary that
        ' holds at most key 1.
        If tableKind = 1 Then
            values = ExtractValues(parser)
        End If
        ' ExtractValues only uses keys 2 to 14, so adding key 1 here cannot raise a duplicate-key
        ' error.
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If
        checkpoint = reader.GetCheckpoint()
        ' A negative checkpoint means there is none, so the section start offset is used instead.
        If checkpoint < 0L Then
            checkpoint = reader.GetStartOffset()
        End If
        data = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Record index n is stored under key n + 2; for example, record 7 goes to key 9. Index 0
    ''' ignores the field and stores the header length. The first failing check stops the loop and
    ''' keeps the keys added so far. Records past index 12 are ignored.
    ''' </summary>
    Private Function ExtractValues(parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982252702), 3, value) Then Exit For
                Case 2
                    ' This field is stored raw, with no check.
                    values.Add(4, value.GetRawValue())
                Case 3
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982324142), 5, value) Then Exit For
                Case 4
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982257513), 6, value) Then Exit For
                Case 5
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982257475), 7, value) Then Exit For
                Case 6
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982257490), 8, value) Then Exit For
                Case 7
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982257456), 9, value) Then Exit For
                Case 8
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982257466), 10, value) Then Exit For
                Case 9
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982327322), 11, value) Then Exit For
                Case 10
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982257437), 12, value) Then Exit For
                Case 11
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982257646), 13, value) Then Exit For
                Case 12
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982323234), 14, value) Then Exit For
            End Select
        Next
        Return values
    End Function

End Class
