Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads one row of the Chromium QuotaManager "OriginInfoTable" table, found at its record header,
''' against the layouts of the table's versions. Each value goes under a key that stands for its
''' column in every version: 2 for the rowid, then 3 onwards in the order the columns first appear
''' in the layouts.
''' </summary>
Friend NotInheritable Class LogWriter2
    Inherits RecordValidatorBase

    Private _group As RecordGroup

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        InitializeGroup()
        ReadRecord()
    End Sub

    Private Sub InitializeGroup()
        _group = New RecordGroup(ToString())
        _group.AddItem(New OriginInfoSchema())
    End Sub

    Private Sub ReadRecord()
        Dim section As New SectionReader2(_reader2, _offset2)
        section.ReadSection(_group)
        If Not section.GetIsValid() Then
            ErrorReporter2.CheckSection(section)
            _isValid = False
            Return
        End If
        If section.HasMoreData() Then
            AppendFormattedMessage(section, _values)
        End If

        Dim parser As New TableParser(_reader2, section)
        parser.Parse()
        Dim values As Dictionary(Of Integer, Object) = ReadValues(parser)
        If _values.Count > 0 Then
            values.Add(1, JoinNames(_values))
        End If

        Dim checkpoint As Long = section.GetCheckpoint()
        If checkpoint < 0L Then
            checkpoint = section.GetStartOffset()
        End If
        _context.StoreBytes(DictionarySerializer.Serialize(values), checkpoint)
    End Sub

    ''' <summary>
    ''' Text and blobs go through the string check, which stops the row at its first failure;
    ''' numbers are kept as they are and nulls are left out.
    ''' </summary>
    Private Function ReadValues(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        Dim keys As Dictionary(Of String, Integer) = MapColumnKeys()
        Dim columns As IReadOnlyList(Of ColumnDefinition) = parser.GetHeader().GetSelectedColumn().GetColumns()
        Dim values As New Dictionary(Of Integer, Object)()
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(index)
            Dim column As ColumnDefinition = columns(index)
            Select Case field.GetValueType().GetSerialType()
                Case SerialType.Null
                    If column.IsDefault() Then
                        AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                    End If
                Case SerialType.String, SerialType.Blob
                    If Not ValidateStringOrBlob(values, column.GetName(), keys(column.GetName()), field) Then Exit For
                Case Else
                    values.Add(keys(column.GetName()), field.GetRawValue())
            End Select
        Next
        Return values
    End Function

    Private Function MapColumnKeys() As Dictionary(Of String, Integer)
        Dim keys As New Dictionary(Of String, Integer)()
        For Each schema As TableSchema3 In _group.GetItems()
            For Each column As ColumnDefinition In schema.GetColumns()
                If Not column.IsDefault() AndAlso Not keys.ContainsKey(column.GetName()) Then
                    keys.Add(column.GetName(), keys.Count + 3)
                End If
            Next
        Next
        Return keys
    End Function

End Class

''' <summary>
''' The "OriginInfoTable" table of QuotaManager: an origin, its storage type, how often it was used
''' and when it was last accessed and modified.
''' </summary>
Friend NotInheritable Class OriginInfoSchema
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, "origin")
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, "type")
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, "used_count")
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, "last_access_time")
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, "last_modified_time")
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)
    End Sub

End Class
