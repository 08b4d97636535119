''' <summary>
''' Base of the record schemas: one stored table layout, as the ordered columns of a SQLite record
''' with the serial types each may hold. The table kind picks the field mapping in the parsers, the
''' page size decides how much of a long record stays on its page, and the encoding decodes its text.
''' </summary>
Friend MustInherit Class TableSchema3

    Private ReadOnly _tableKind As Integer
    Private ReadOnly _pageSize As Integer
    Private ReadOnly _encoding As Text.Encoding
    Private ReadOnly _tableId As Integer
    Private ReadOnly _columns As New List(Of ColumnDefinition)
    Private _sortKey As Integer
    Private _sorted As Boolean

    Protected Sub New(tableKind As Integer, pageSize As Integer)
        Me.New(tableKind, pageSize, Nothing, -1)
    End Sub

    Protected Sub New(tableKind As Integer, pageSize As Integer, tableId As Integer)
        Me.New(tableKind, pageSize, Nothing, tableId)
    End Sub

    Protected Sub New(tableKind As Integer, pageSize As Integer, encoding As Text.Encoding)
        Me.New(tableKind, pageSize, encoding, -1)
    End Sub

    ''' <summary>
    ''' A null encoding means the database default, UTF-8. A table id of -1 means none.
    ''' </summary>
    Protected Sub New(tableKind As Integer, pageSize As Integer, encoding As Text.Encoding, tableId As Integer)
        _tableKind = tableKind
        _pageSize = pageSize
        _encoding = If(encoding, Text.Encoding.UTF8)
        _tableId = tableId
    End Sub

    Protected Sub AddColumn(column As ColumnDefinition)
        _columns.Add(column)
    End Sub

    ''' <summary>
    ''' The dictionary key a parsed record must hold to be stored.
    ''' </summary>
    Protected Sub SetSortKey(key As Integer)
        _sortKey = key
    End Sub

    Public Function GetSortKey() As Integer
        Return _sortKey
    End Function

    Public Function GetTableKind() As Integer
        Return _tableKind
    End Function

    Public Function GetPageSize() As Integer
        Return _pageSize
    End Function

    Public Function GetEncoding() As Text.Encoding
        Return _encoding
    End Function

    Public Function GetTableId() As Integer
        Return _tableId
    End Function

    Public Function GetColumns() As IReadOnlyList(Of ColumnDefinition)
        Return _columns.AsReadOnly()
    End Function

    Public Function GetColumnCount() As Integer
        Return _columns.Count
    End Function

    ''' <summary>
    ''' The number of columns every record of this table holds: up to the last required column.
    ''' Columns after it were added to the table later, so older records end before them.
    ''' </summary>
    Public Function GetPresentColumnCount() As Integer
        For index As Integer = _columns.Count - 1 To 0 Step -1
            If _columns(index).IsRequired() Then
                Return index + 1
            End If
        Next
        Return 0
    End Function

    Public Sub SetSorted(value As Boolean)
        _sorted = value
    End Sub

    ''' <summary>
    ''' The smallest record header, in bytes, a record of this table can have: the header size
    ''' varint plus the shortest serial type varint of each column that must be present.
    ''' </summary>
    Public Function ComputeMinRowWidth() As Integer
        Dim width As Integer = 0
        For index As Integer = 0 To GetPresentColumnCount() - 1
            width += GetTypeWidth(_columns(index), False)
        Next
        Return width + ByteSequenceScanner.GetSequenceLength(width + 1)
    End Function

    ''' <summary>
    ''' The largest record header, in bytes: every column with its longest serial type varint. Text
    ''' and blob widths follow from the column's length bounds.
    ''' </summary>
    Public Function ComputeMaxRowWidth() As Integer
        Dim width As Integer = 0
        For Each column As ColumnDefinition In _columns
            width += GetTypeWidth(column, True)
        Next
        Return width + ByteSequenceScanner.GetSequenceLength(width + ByteSequenceScanner.MaxSequenceLength)
    End Function

    ''' <summary>
    ''' Identifies the layout: the same kind, page size and columns give the same GUID.
    ''' </summary>
    Public Function ComputeSchemaGuid() As Guid
        Dim layout As New Text.StringBuilder()
        layout.Append(_tableKind).Append("|"c).Append(_pageSize).Append("|"c).Append(_encoding.WebName)
        For Each column As ColumnDefinition In _columns
            layout.Append("|"c).Append(column.GetName()).Append(":"c).Append(column.IsRequired())
            layout.Append(":"c).Append(column.GetMinValue()).Append(":"c).Append(column.GetMaxValue())
            For Each kind As SerialType In column.GetValues()
                layout.Append(","c).Append(CInt(kind))
            Next
        Next
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(layout.ToString())))
        End Using
    End Function

    ''' <summary>
    ''' Width of the serial type varint: text of n bytes is stored as type 2n+13, a blob as 2n+12,
    ''' every other type in one byte. GetMinValue holds the shortest length, GetMaxValue the longest.
    ''' </summary>
    Private Shared Function GetTypeWidth(column As ColumnDefinition, widest As Boolean) As Integer
        Dim result As Integer = If(widest, 0, Integer.MaxValue)
        For Each kind As SerialType In column.GetValues()
            Dim length As Long = If(widest, column.GetMaxValue(), column.GetMinValue())
            Dim code As Long
            Select Case kind
                Case SerialType.String
                    code = length * 2L + 13L
                Case SerialType.Blob
                    code = length * 2L + 12L
                Case Else
                    code = CLng(kind)
            End Select
            Dim width As Integer = ByteSequenceScanner.GetSequenceLength(code)
            result = If(widest, Math.Max(result, width), Math.Min(result, width))
        Next
        If result = Integer.MaxValue Then result = 1
        Return result
    End Function

End Class
