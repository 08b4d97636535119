Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads a value section and stores the validated field values
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class ValueSectionWriter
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
        _offset2 = offset
        _size = size
        _reader2 = binary_reader
        _context = persistence
        _values = New List(Of String)()
    End Sub

#End Region


#Region "  Methods  "

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        InitializeRecordGroup()
        ProcessSection()
    End Sub

    ''' <summary>
    ''' Creates the record group and adds the schemas
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeRecordGroup()
        m_record_group = New RecordGroup(ToString())
        m_record_group.AddItem(New ProfileTemplate())
        m_record_group.AddItem(New RecordSchemaV1())
    End Sub

    ''' <summary>
    ''' Reads the section, validates the fields and stores the result
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcessSection()
        ' Unlike the resource section, the start comes from FindZeroOffset, with a scanner
        ' argument of 6.
        Dim scanner As New OffsetScanner(_reader2, _offset2, 6)
        Dim section_reader As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim parser As TableParser
        Dim checkpoint As Long
        Dim table_kind As Integer
        Dim start_offset As Long = scanner.FindZeroOffset()

        section_reader = New SectionReader2(_reader2, start_offset)
        section_reader.ReadSection(m_record_group)

        ' For an invalid section, the error is reported and _isValid is cleared, and nothing is
        ' stored.
        If Not section_reader.GetIsValid() Then
            ErrorReporter2.CheckSection(section_reader)
            _isValid = False
            Exit Sub
        End If

        If section_reader.HasMoreData() Then
            AppendFormattedMessage(section_reader, _values)
        End If

        parser = New TableParser(_reader2, section_reader)
        parser.Parse()

        values = New Dictionary(Of Integer, Object)()
        ' Only kinds 1 and 2 are handled here. Any other kind leaves the empty dictionary, plus
        ' key 1 when names were collected.
        table_kind = section_reader.GetSelectedColumn().GetTableKind()
        Select Case table_kind
            Case 1
                values = ParseLayout1(parser)
            Case 2
                values = ParseLayout2(parser)
        End Select

        ' The layouts here use keys 2 to 10, so key 1 is never taken when it is added.
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If

        ' A negative checkpoint falls back to the section start offset.
        checkpoint = section_reader.GetCheckpoint()
        If checkpoint < 0L Then
            checkpoint = section_reader.GetStartOffset()
        End If

        Dim data As Byte() = DictionarySerializer.Serialize(values)
        _context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Validates the fields of the first table layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ParseLayout1(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        ' Key 2 is written from index 0 instead of before the loop. With no records it is never
        ' added, and record 0 itself is not validated.
        Dim values As New Dictionary(Of Integer, Object)()

        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field_value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327437), 3, field_value) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327531), 4, field_value) Then Exit For
                Case 3
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300200), 5, field_value) Then Exit For
                Case 4
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300213), 6, field_value) Then Exit For
                Case 5
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300166), 7, field_value) Then Exit For
                Case 6
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300179), 8, field_value) Then Exit For
                Case 7
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300642), 9, field_value) Then Exit For
                Case 8
                    ' Key 10 is checked here with ValidateBooleanFlag. In the second layout, the
                    ' same name and key are checked with ValidateNonNegative at index 7.
                    If Not ValidateBooleanFlag(values, StringResources2.GetString(-1982300398), 10, field_value) Then Exit For
            End Select
        Next

        Return values
    End Function

    ''' <summary>
    ''' Validates the fields of the second table layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ParseLayout2(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        ' Like the first layout, key 2 is added only when at least one record exists.
        Dim values As New Dictionary(Of Integer, Object)()

        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field_value As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327437), 3, field_value) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982327531), 4, field_value) Then Exit For
                Case 3
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300200), 5, field_value) Then Exit For
                Case 4
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300213), 6, field_value) Then Exit For
                Case 5
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300166), 7, field_value) Then Exit For
                Case 6
                    ' Keys 9 and 10 come before key 8 in this layout, and key 8 is read last, at
                    ' index 8.
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300642), 9, field_value) Then Exit For
                Case 7
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300398), 10, field_value) Then Exit For
                Case 8
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982300179), 8, field_value) Then Exit For
            End Select
        Next

        Return values
    End Function

#End Region

End Class
