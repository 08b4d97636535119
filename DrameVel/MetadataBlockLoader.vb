' Reads one metadata section from a binary stream, validates its records, and stores them through
' the DictionaryPersistence context as a serialized integer-keyed dictionary. Parse sets the
' context kind and builds a RecordGroup holding a CatalogTableSchema. ReadMetadata then reads the
' section against that group, parses its records with TableParser, maps them to keys through
' ReadValues, and writes the bytes at the section's checkpoint. Failures are reported through
' ErrorReporter2 and clear _isValid instead of throwing.
Imports System.IO
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class MetadataBlockLoader
    Inherits RecordValidatorBase

    Private _group As RecordGroup

    ''' <summary>
    ''' Only stores its arguments in inherited fields; nothing is read until Parse runs.
    ''' </summary>
    Public Sub New(reader As BinaryReader, offset As Long, size As Long, persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ' The group must exist before ReadMetadata, which reads the section against it.
        InitializeGroup()
        ReadMetadata()
    End Sub

    Private Sub InitializeGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New CatalogTableSchema())
    End Sub

    Private Sub ReadMetadata()
        Dim scanner As New OffsetScanner(_reader2, _offset2 - 1L, 6)
        Dim section As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim checkpoint As Long
        Dim parser As TableParser
        Dim sectionOffset As Long = scanner.FindLastOffset(2)
        section = New SectionReader2(_reader2, sectionOffset)
        section.ReadSection(_group)
        If Not section.GetIsValid() Then
            ErrorReporter2.CheckSection(section)
            _isValid = False
            Return
        End If
        ' Leftover section data becomes messages in _values, which are later joined into key 1.
        If section.HasMoreData() Then
            AppendFormattedMessage(section, _values)
        End If
        parser = New TableParser(_reader2, section)
        parser.Parse()
        values = New Dictionary(Of Integer, Object)()
        Dim data As Byte()
        Dim tableKind As Integer = section.GetSelectedColumn().GetTableKind()
        ' Only table kind 1 fills the dictionary; for any other kind it stays empty, so the
        ' sort-key check below fails and the block is rejected.
        If tableKind = 1 Then
            values = ReadValues(parser)
        End If
        If values Is Nothing OrElse Not values.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of ResultCode2)(values, section.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If
        ' ReadValues only uses keys 2 to 11, so adding key 1 here cannot collide.
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If
        checkpoint = section.GetCheckpoint()
        ' A negative checkpoint is never used as the store position; the section's start offset
        ' replaces it.
        If checkpoint < 0L Then
            checkpoint = section.GetStartOffset()
        End If
        data = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    Private Function ReadValues(parser As TableParser) As Dictionary(Of Integer, Object)
        ' Key 2 holds the header length only if AddLongFieldIfAboveMinimum accepts it, and record
        ' i goes to key i + 3, so record 4 goes to key 7.
        Dim values As New Dictionary(Of Integer, Object)()
        AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    ' A False result ends the loop, so later records are skipped while keys
                    ' already added stay; records past index 8 are ignored.
                    If Not ValidateGuid(values, StringResources2.GetString(-1982320865), 3, field, False) Then Exit For
                Case 1
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982263015), 4, field) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982263029), 5, field) Then Exit For
                Case 3
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982326893), 6, field) Then Exit For
                Case 4
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982262980), 7, field) Then Exit For
                Case 5
                    If Not ValidateTimestampField(values, StringResources2.GetString(-1982262994), 8, field) Then Exit For
                Case 6
                    If Not ValidateGuid(values, StringResources2.GetString(-1982262960), 9, field, True) Then Exit For
                Case 7
                    If Not ValidateGuid(values, StringResources2.GetString(-1982262920), 10, field, True) Then Exit For
                Case 8
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982262934), 11, field) Then Exit For
            End Select
        Next
        Return values
    End Function

End Class
