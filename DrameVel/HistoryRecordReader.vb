' Reads one history record from a section of a binary file and stores it, serialized, in the
' shared session context. Parse sets the context kind and builds a record group holding one table
' schema. SetContents then reads the section that ends just before the root tag offset and parses
' its table. It maps the fields by position into an integer-keyed dictionary and stores the
' serialized bytes at a checkpoint offset. An invalid section or a missing sort-key field marks
' the reader invalid, and nothing is stored.
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class HistoryRecordReader
    Inherits RecordValidatorBase

    Private o_Group As RecordGroup

    ''' <summary>
    ''' The file length becomes the size. The value list starts empty so that SetContents can append
    ''' messages to it.
    ''' </summary>
    Public Sub New(ByVal fileStream As BinaryReader, ByVal rootTagOffset As Long, ByVal fileLen As Long, ByVal carvedUserSession As DictionaryPersistence)

        Me._offset2 = rootTagOffset
        Me._size = fileLen
        _reader2 = fileStream
        Me._context = carvedUserSession
        Me._values = New List(Of String)

    End Sub

    Public Overrides Sub Parse()

        Me._context.SetKind(GetState())
        ' Initialize must run before SetContents, because SetContents reads the record group that
        ' Initialize creates.
        Initialize()
        SetContents()

    End Sub

    Private Sub Initialize()

        Me.o_Group = New RecordGroup(ToString())
        Me.o_Group.AddItem(New ExtendedTableSchema())

    End Sub

    Private Sub SetContents()

        Dim o_Section As SectionReader2
        Dim dict_Record As Dictionary(Of Integer, Object)
        Dim l_Checkpoint As Long
        Dim o_TableParser As TableParser
        ' The section reader gets the offset one byte before the root tag. For example, a root tag
        ' at 4096 gives 4095.
        Dim l_SectionEndOffset As Long = _offset2 - 1L
        o_Section = New SectionReader2(_reader2, l_SectionEndOffset)
        o_Section.ReadSection(o_Group)

        If Not o_Section.GetIsValid() Then
            ErrorReporter2.CheckSection(o_Section)
            _isValid = False
            Return
        End If
        ' When the section has more data, AppendFormattedMessage adds entries to _values. Those
        ' entries are joined and stored under key 1 further down.
        If o_Section.HasMoreData() Then
            AppendFormattedMessage(o_Section, _values)
        End If

        'Fill the records from the section data
        o_TableParser = New TableParser(_reader2, o_Section)
        o_TableParser.Parse()
        dict_Record = New Dictionary(Of Integer, Object)
        Dim bt_Serialized() As Byte
        Dim i_TableKind As Integer = o_Section.GetSelectedColumn().GetTableKind()
        ' Only table kind 1 is mapped into fields. Any other kind leaves the dictionary empty, so
        ' the sort-key check below fails and the record is rejected.
        If i_TableKind = 1 Then
            dict_Record = ReadRecords(o_TableParser)
        End If

        ' The record is kept only if the field keyed by the selected column's sort key was filled.
        ' ReadRecords can stop early, leaving later keys absent, and that also rejects the record
        ' here.
        If dict_Record Is Nothing OrElse Not dict_Record.ContainsKey(o_Section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of HistoryRecord)(dict_Record, o_Section.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If

        If _values.Count > 0 Then
            ' Dictionary.Add throws on a key that already exists. The field keys passed in
            ' ReadRecords start at 3, which leaves key 1 for the joined messages.
            dict_Record.Add(1, JoinNames(_values))
        End If

        l_Checkpoint = o_Section.GetCheckpoint()
        ' A negative checkpoint falls back to the section's start offset as the storage position.
        If l_Checkpoint < 0L Then
            l_Checkpoint = o_Section.GetStartOffset()
        End If

        bt_Serialized = Serialization.DictionarySerializer.Serialize(dict_Record)
        Me._context.StoreBytes(bt_Serialized, l_Checkpoint)

    End Sub

    ''' <summary>
    ''' Field position i maps to key i+3. Position 0 stores the header length under key 3, if it is
    ''' above the minimum, and positions 1 to 7 go through type-specific validators under keys 4 to
    ''' 10. The first validator that returns False ends the loop, so every later field is dropped.
    ''' Positions beyond 7 are ignored.
    ''' </summary>
    Private Function ReadRecords(ByVal o_Parser As TableParser) As Dictionary(Of Integer, Object)

        Dim dict_Record As New Dictionary(Of Integer, Object)
        For i As Integer = 0 To o_Parser.GetRecords().Count - 1
            Dim o_Value As FieldValue = o_Parser.GetRecords()(i)
            Select Case i
                Case 0
                    AddLongFieldIfAboveMinimum(dict_Record, 3, o_Parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982323427), 4, o_Value) Then Exit For
                Case 2
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982323447), 5, o_Value) Then Exit For
                Case 3
                    If Not ValidateNonNegative(dict_Record, StringResources2.GetString(-1982323451), 6, o_Value) Then Exit For
                Case 4
                    If Not ValidateNumericRange(dict_Record, StringResources2.GetString(-1982323405), 7, o_Value, False) Then Exit For
                Case 5
                    If Not ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982323422), 8, o_Value) Then Exit For
                Case 6
                    If Not ValidateUriString(dict_Record, StringResources2.GetString(-1982323375), 9, o_Value, False) Then Exit For
                Case 7
                    If Not ValidateStringOrBlob(dict_Record, StringResources2.GetString(-1982323382), 10, o_Value) Then Exit For
            End Select
        Next
        Return dict_Record

    End Function

End Class
