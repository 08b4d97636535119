' Reads one top-sites record from a binary file and stores its serialized field dictionary in the
' shared session context. It follows the same sequence as the history reader in this document,
' with three differences. The section end comes from an offset scanner started at the root tag,
' and the table schema and field layout also differ. Parse sets the context kind, Initialize
' builds the record group, and SetContents reads, validates, maps and stores the record.
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class TopSitesRecordReader
    Inherits RecordValidatorBase

    Private o_Group As RecordGroup

    Public Sub New(ByVal fileStream As BinaryReader, ByVal rootTagOffset As Long, ByVal fileLen As Long, ByVal carvedUserSession As DictionaryPersistence)

        Me._offset2 = rootTagOffset
        Me._size = fileLen
        _reader2 = fileStream
        Me._context = carvedUserSession
        Me._values = New List(Of String)

    End Sub

    Public Overrides Sub Parse()

        Me._context.SetKind(GetState())
        Initialize()
        SetContents()

    End Sub

    Private Sub Initialize()

        Me.o_Group = New RecordGroup(ToString())
        Me.o_Group.AddItem(New MethodTableSchema())

    End Sub

    Private Sub SetContents()

        ' The scanner starts at the root tag offset. Its FindLastOffset result, rather than a
        ' fixed position, becomes the section's end offset.
        Dim o_Scanner As New OffsetScanner(_reader2, _offset2, 12)
        Dim o_Section As SectionReader2
        Dim dict_Record As Dictionary(Of Integer, Object)
        Dim l_Checkpoint As Long
        Dim o_TableParser As TableParser
        Dim l_SectionEndOffset As Long = o_Scanner.FindLastOffset(3)
        o_Section = New SectionReader2(_reader2, l_SectionEndOffset)
        o_Section.ReadSection(o_Group)

        ' A failed section read is reported and marks the reader invalid before any table parsing
        ' takes place.
        If Not o_Section.GetIsValid() Then
            ErrorReporter2.CheckSection(o_Section)
            _isValid = False
            Return
        End If
        If o_Section.HasMoreData() Then
            AppendFormattedMessage(o_Section, _values)
        End If

        'Fill the records from the section data
        o_TableParser = New TableParser(_reader2, o_Section)
        o_TableParser.Parse()
        dict_Record = New Dictionary(Of Integer, Object)
        Dim bt_Serialized() As Byte
        Dim i_TableKind As Integer = o_Section.GetSelectedColumn().GetTableKind()
        ' Only table kind 1 fills in fields. For any other kind the empty dictionary cannot hold
        ' the sort key, so the record is rejected below.
        If i_TableKind = 1 Then
            dict_Record = ReadRecords(o_TableParser)
        End If

        ' Storing the record requires the sort-key field. If a validator stops the loop before
        ' that position, the whole record is dropped.
        If dict_Record Is Nothing OrElse Not dict_Record.ContainsKey(o_Section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of TopSitesRecord)(dict_Record, o_Section.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If

        If _values.Count > 0 Then
            ' Dictionary.Add throws on a key that already exists. The field keys from ReadRecords
            ' start at 2, which leaves key 1 free.
            dict_Record.Add(1, JoinNames(_values))
        End If

        l_Checkpoint = o_Section.GetCheckpoint()
        ' A negative checkpoint falls back to the section's start offset as the place where the
        ' bytes are stored.
        If l_Checkpoint < 0L Then
            l_Checkpoint = o_Section.GetStartOffset()
        End If

        'Serialize the records and store them
        bt_Serialized = Serialization.DictionarySerializer.Serialize(dict_Record)
        Me._context.StoreBytes(bt_Serialized, l_Checkpoint)

    End Sub

    ''' <summary>
    ''' Field position i maps to key i+2. Position 0 stores the header length under key 2, and
    ''' positions 1 to 18 map to keys 3 to 20. Most validators end the loop on failure, which drops
    ''' every later field. Positions 7, 16 and 17 ignore the validator's result, so a bad value
    ''' there does not stop parsing.
    ''' </summary>
    Private Function ReadRecords(ByVal o_Parser As TableParser) As Dictionary(Of Integer, Object)

        Dim dict_Record As New Dictionary(Of Integer, Object)
        For i As Integer = 0 To o_Parser.GetRecords().Count - 1
            Dim o_Value As FieldValue = o_Parser.GetRecords()(i)
            Select Case i
                Case 0
                    AddLongFieldIfAboveMinimum(dict_Record, 2, o_Parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateUriString(dict_Record, StringResources2.GetString(-1982320734), 3, o_Value, False) Then Exit For
                Case 2
                    If Not ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982324142), 4, o_Value) Then Exit For
                Case 3
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982306923), 5, o_Value) Then Exit For
                Case 4
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982306883), 6, o_Value) Then Exit For
                Case 5
                    ' Positions 5 and 6 must validate as boolean flags. A value that fails either
                    ' check ends the loop.
                    If Not ValidateBooleanFlag(dict_Record, StringResources2.GetString(-1982321758), 7, o_Value) Then Exit For
                Case 6
                    If Not ValidateBooleanFlag(dict_Record, StringResources2.GetString(-1982301727), 8, o_Value) Then Exit For
                Case 7
                    ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982301923), 9, o_Value)
                Case 8
                    ' Both timestamp fields, at positions 8 and 9, are validated at seconds
                    ' resolution.
                    If Not ValidateTimestampResolution(dict_Record, StringResources2.GetString(-1982306908), 10, o_Value, TimestampResolution.Seconds) Then Exit For
                Case 9
                    If Not ValidateTimestampResolution(dict_Record, StringResources2.GetString(-1982306880), 11, o_Value, TimestampResolution.Seconds) Then Exit For
                Case 10
                    If Not ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982320865), 12, o_Value) Then Exit For
                Case 11
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982301904), 13, o_Value) Then Exit For
                Case 12
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982301916), 14, o_Value) Then Exit For
                Case 13
                    If Not ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982328083), 15, o_Value) Then Exit For
                Case 14
                    If Not ValidateUriString(dict_Record, StringResources2.GetString(-1982301867), 16, o_Value, True) Then Exit For
                Case 15
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982327733), 17, o_Value) Then Exit For
                Case 16
                    ValidateNonNegative(dict_Record, StringResources2.GetString(-1982303536), 18, o_Value)
                Case 17
                    ValidateNonNegative(dict_Record, StringResources2.GetString(-1982306833), 19, o_Value)
                Case 18
                    If Not ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982307063), 20, o_Value) Then Exit For
            End Select
        Next
        Return dict_Record

    End Function

End Class
