Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads a resource section and stores the validated field values
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class ResourceSectionWriter
    Inherits RecordValidatorBase

#Region "  Members  "

    ''' <summary>
    ''' Record group with the known schemas
    ''' </summary>
    ''' <remarks></remarks>
    Private m_record_group As RecordGroup

#End Region


#Region "  Constructor  "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal binary_reader As BinaryReader,
                   ByVal offset As Long,
                   ByVal size As Long,
                   ByVal persistence As DictionaryPersistence)
        ' _values starts empty. Key 1 is written only if AppendFormattedMessage adds at least one
        ' entry.
        _offset2 = offset
        _size = size
        _reader2 = binary_reader
        _context = persistence
        _values = New List(Of String)()
    End Sub

#End Region


#Region "  Methods  "

    Public Overrides Sub Parse()
        ' The kind is set before the section is read, so it is recorded even when the section
        ' later proves invalid and nothing is stored.
        _context.SetKind(GetState())
        ' The group has to exist before ProcessSection, which passes it to ReadSection.
        InitializeRecordGroup()
        ProcessSection()
    End Sub

    ''' <summary>
    ''' Creates the record group and adds the schemas
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeRecordGroup()
        ' The group is named by ToString(), and its schemas are added in this order.
        m_record_group = New RecordGroup(ToString())
        m_record_group.AddItem(New HeaderSchemaDefiner())
        m_record_group.AddItem(New SupportTableSchema())
        m_record_group.AddItem(New SchemaDefinition())
    End Sub

    ''' <summary>
    ''' Reads the section, validates the fields and stores the result
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcessSection()
        ' The section starts where the scan from _offset2 finds byte value 85, scanned with the
        ' argument 2.
        Dim scanner As New OffsetScanner(_reader2, _offset2, 2)
        Dim section_reader As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim parser As TableParser
        Dim checkpoint As Long
        Dim start_offset As Long = scanner.FindByteOffset(CByte(85))

        section_reader = New SectionReader2(_reader2, start_offset)
        section_reader.ReadSection(m_record_group)

        ' For an invalid section, the error is reported and _isValid is cleared. The method
        ' returns before StoreBytes, so nothing is stored.
        If Not section_reader.GetIsValid() Then
            ErrorReporter2.CheckSection(section_reader)
            _isValid = False
            Exit Sub
        End If

        ' Any extra data is collected into _values before the table is parsed. It ends up under
        ' key 1.
        If section_reader.HasMoreData() Then
            AppendFormattedMessage(section_reader, _values)
        End If

        parser = New TableParser(_reader2, section_reader)
        parser.Parse()

        ' This starts as an empty dictionary. A table kind other than 1, 2 or 3 therefore still
        ' stores an empty set, or just key 1.
        values = New Dictionary(Of Integer, Object)()
        Select Case section_reader.GetSelectedColumn().GetTableKind()
            Case 1
                values = ParseLayout1(parser)
            Case 2
                values = ParseLayout2(parser)
            Case 3
                values = ParseLayout3(parser)
        End Select

        ' The layout methods only use keys 2 to 17, so Add cannot meet an existing key 1 here.
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If

        ' A negative checkpoint means none is available. In that case the data is stored at the
        ' section start offset.
        checkpoint = section_reader.GetCheckpoint()
        If checkpoint < 0L Then
            checkpoint = section_reader.GetStartOffset()
        End If

        ' The whole dictionary is serialized and stored as one block at the checkpoint.
        Dim data As Byte() = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Validates the fields of the first table layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ParseLayout1(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)()
        ' Key 2 comes from the header length and is handled before any record, so it does not
        ' depend on the record count.
        AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())

        ' The record position selects the field and its key. The first failed check ends the loop,
        ' but the keys already added are returned and stored. For example, a failure at index 3
        ' leaves keys 2, 3, 4 and 12.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field_value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320676), 3, field_value) Then Exit For
                Case 1
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328151), 4, field_value) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328158), 12, field_value) Then Exit For
                Case 3
                    ' In all three layouts, key 5 is checked with ValidateUriString and False as
                    ' its last argument.
                    If Not ValidateUriString(values, StringResources2.GetString(-1982320734), 5, field_value, False) Then Exit For
                Case 4
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328119), 6, field_value) Then Exit For
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328122), 7, field_value) Then Exit For
                Case 6
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328083), 8, field_value) Then Exit For
                Case 7
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328289), 9, field_value) Then Exit For
                Case 8
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328313), 13, field_value) Then Exit For
                Case 9
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327531), 14, field_value) Then Exit For
                Case 10
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328266), 15, field_value) Then Exit For
                Case 11
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982324085), 10, field_value) Then Exit For
                Case 12
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328284), 11, field_value) Then Exit For
            End Select
        Next

        Return values
    End Function

    ''' <summary>
    ''' Validates the fields of the second table layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ParseLayout2(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        ' This uses the same keys as the first layout but at other record positions. For example,
        ' key 12 is read at index 9 here and at index 2 there, so readers of the stored set must
        ' go by key.
        Dim values As New Dictionary(Of Integer, Object)()
        AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())

        ' Records past index 12 are not read.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field_value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320676), 3, field_value) Then Exit For
                Case 1
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328151), 4, field_value) Then Exit For
                Case 2
                    If Not ValidateUriString(values, StringResources2.GetString(-1982320734), 5, field_value, False) Then Exit For
                Case 3
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328119), 6, field_value) Then Exit For
                Case 4
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328122), 7, field_value) Then Exit For
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328083), 8, field_value) Then Exit For
                Case 6
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328289), 9, field_value) Then Exit For
                Case 7
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982324085), 10, field_value) Then Exit For
                Case 8
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328284), 11, field_value) Then Exit For
                Case 9
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328158), 12, field_value) Then Exit For
                Case 10
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328313), 13, field_value) Then Exit For
                Case 11
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327531), 14, field_value) Then Exit For
                Case 12
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328266), 15, field_value) Then Exit For
            End Select
        Next

        Return values
    End Function

    ''' <summary>
    ''' Validates the fields of the third table layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ParseLayout3(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        ' Only this layout adds key 17, at index 4, which shifts keys 6 to 11 one position later
        ' than in the first layout.
        Dim values As New Dictionary(Of Integer, Object)()
        AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())

        ' This layout reads up to index 13. Any later records are not read.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field_value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982320676), 3, field_value) Then Exit For
                Case 1
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328151), 4, field_value) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328158), 12, field_value) Then Exit For
                Case 3
                    If Not ValidateUriString(values, StringResources2.GetString(-1982320734), 5, field_value, False) Then Exit For
                Case 4
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328245), 17, field_value) Then Exit For
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328119), 6, field_value) Then Exit For
                Case 6
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328122), 7, field_value) Then Exit For
                Case 7
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328083), 8, field_value) Then Exit For
                Case 8
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328289), 9, field_value) Then Exit For
                Case 9
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328313), 13, field_value) Then Exit For
                Case 10
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982327531), 14, field_value) Then Exit For
                Case 11
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982328266), 15, field_value) Then Exit For
                Case 12
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982324085), 10, field_value) Then Exit For
                Case 13
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328284), 11, field_value) Then Exit For
            End Select
        Next

        Return values
    End Function

#End Region

End Class
