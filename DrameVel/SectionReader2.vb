Imports System.IO

''' <summary>
''' Reads the header of one SQLite record found in raw bytes and picks the schema of a RecordGroup it
''' fits. The start offset is the header-size varint. The cell prefix before it (payload length, then
''' rowid) is looked for backwards; when it is found and agrees with the header, its start is the
''' checkpoint and the rowid is kept, otherwise the checkpoint is -1 and the rowid -1.
''' </summary>
Friend NotInheritable Class SectionReader2

    Private ReadOnly _reader As BinaryReader
    Private ReadOnly _startOffset As Long
    Private ReadOnly _reporter As ErrorReporter2
    Private ReadOnly _entries As New List(Of TypedValue)
    Private ReadOnly _contentSizes As New List(Of Long)
    Private _headerSize As Long
    Private _totalSize As Long
    Private _localSize As Long
    Private _rowId As Long = -1L
    Private _checkpoint As Long = -1L
    Private ReadOnly _lastIndex As Integer
    Private _isValid As Boolean
    Private _hasMoreData As Boolean
    Private _selected As TableSchema3

    Public Sub New(reader As BinaryReader, startOffset As Long)
        Me.New(reader, startOffset, False)
    End Sub

    ''' <summary>
    ''' verbose makes the error reporter log where the record starts.
    ''' </summary>
    Public Sub New(reader As BinaryReader, startOffset As Long, verbose As Boolean)
        _reader = reader
        _startOffset = startOffset
        _reporter = New ErrorReporter2(Me, verbose)
    End Sub

    ''' <summary>
    ''' The section an OffsetScanner walked back to: its header holds every serial type the scanner
    ''' stepped over, up to the scanner's last index.
    ''' </summary>
    Public Sub New(reader As BinaryReader, startOffset As Long, lastIndex As Integer)
        Me.New(reader, startOffset, False)
        _lastIndex = lastIndex
    End Sub

    Public Function GetIsValid() As Boolean
        Return _isValid
    End Function

    ''' <summary>
    ''' True when the record is longer than its page holds, so the rest lies on overflow pages.
    ''' </summary>
    Public Function HasMoreData() As Boolean
        Return _hasMoreData
    End Function

    ''' <summary>
    ''' The schema the record matched.
    ''' </summary>
    Public Function GetSelectedColumn() As TableSchema3
        Return _selected
    End Function

    Public Function GetStartOffset() As Long
        Return _startOffset
    End Function

    ''' <summary>
    ''' Start of the cell (its payload length varint), or -1 when no cell prefix was found.
    ''' </summary>
    Public Function GetCheckpoint() As Long
        Return _checkpoint
    End Function

    ''' <summary>
    ''' The rowid from the cell prefix, which is the value of an INTEGER PRIMARY KEY column; -1 when
    ''' no cell prefix was found.
    ''' </summary>
    Public Function GetHeaderLength() As Long
        Return _rowId
    End Function

    ''' <summary>
    ''' The payload size: the record header and all values.
    ''' </summary>
    Public Function GetTotalSize() As Long
        Return _totalSize
    End Function

    ''' <summary>
    ''' Where the values start, right after the record header.
    ''' </summary>
    Public Function GetDataOffset() As Long
        Return _startOffset + _headerSize
    End Function

    ''' <summary>
    ''' The serial types of the header, each with the position it was read at.
    ''' </summary>
    Public Function GetEntries() As List(Of TypedValue)
        Return _entries
    End Function

    ''' <summary>
    ''' The number of bytes each value takes, in header order.
    ''' </summary>
    Friend Function GetContentSizes() As List(Of Long)
        Return _contentSizes
    End Function

    ''' <summary>
    ''' The number of payload bytes stored on the record's own page.
    ''' </summary>
    Friend Function GetLocalSize() As Long
        Return _localSize
    End Function

    ''' <summary>
    ''' Reads the header and chooses the first schema whose columns it fits with all its values; a
    ''' schema that it fits only with its older, shorter column list comes second. GetIsValid tells
    ''' whether one was found.
    ''' </summary>
    Public Sub ReadSection(group As RecordGroup)
        _reporter.SetRuleSet(group)
        _reporter.OnBegin()
        _isValid = False
        _hasMoreData = False
        _selected = Nothing
        _entries.Clear()
        _contentSizes.Clear()

        If group Is Nothing OrElse group.GetItems().Count = 0 OrElse Not ReadHeader(group) Then
            _reporter.OnStop()
            Return
        End If

        Dim fallback As TableSchema3 = Nothing
        For index As Integer = 0 To group.GetItems().Count - 1
            Dim schema As TableSchema3 = group.GetItems()(index)
            _reporter.OnItem(index, schema)
            If Fits(schema) Then
                If _entries.Count = schema.GetColumnCount() Then
                    _selected = schema
                    Exit For
                ElseIf fallback Is Nothing Then
                    fallback = schema
                End If
            Else
                _reporter.OnSkip()
            End If
        Next
        If _selected Is Nothing Then
            _selected = fallback
        End If
        If _selected Is Nothing Then
            _reporter.OnStop()
            Return
        End If

        _localSize = GetLocalPayloadSize(_totalSize, _selected.GetPageSize())
        _hasMoreData = _localSize < _totalSize
        FindCellPrefix()
        _isValid = True
        _reporter.OnFinish()
    End Sub

    ''' <summary>
    ''' Reads the header size and the serial types. The header must be as wide as the group allows,
    ''' hold no more types than its widest schema, reach the scanner's last index and end exactly
    ''' where its size says.
    ''' </summary>
    Private Function ReadHeader(group As RecordGroup) As Boolean
        Try
            If _startOffset < 0L OrElse _startOffset >= _reader.BaseStream.Length Then
                Return False
            End If
            _reader.BaseStream.Seek(_startOffset, SeekOrigin.Begin)
            Dim buffer As Byte() = _reader.ReadBytes(group.GetMaxWidth())
            Dim length As Integer
            If Not ByteSequenceScanner.TryDecode(buffer, 0, _headerSize, length) Then
                Return False
            End If
            If _headerSize < group.GetMinWidth() OrElse _headerSize > group.GetMaxWidth() OrElse _headerSize > buffer.Length Then
                Return False
            End If

            Dim position As Integer = length
            _totalSize = _headerSize
            While position < _headerSize
                Dim code As Long
                If Not ByteSequenceScanner.TryDecode(buffer, position, code, length) OrElse position + length > _headerSize Then
                    Return False
                End If
                If code < 0L OrElse code = 10L OrElse code = 11L OrElse _entries.Count >= group.GetLength() Then
                    Return False
                End If
                Dim entry As New TypedValue()
                entry.SetKind(ToSerialType(code))
                entry.SetPosition(_startOffset + position)
                _entries.Add(entry)
                _contentSizes.Add(GetContentSize(code))
                _totalSize += GetContentSize(code)
                _reporter.OnNode(_entries.Count - 1, entry)
                position += length
            End While
            _reporter.OnCount(_entries.Count)
            Return _entries.Count > Math.Max(_lastIndex, 0)
        Catch ex As IOException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each value must have a serial type its column accepts, and text and blobs a length within
    ''' the column's bounds. A record may end after the columns every record holds.
    ''' </summary>
    Private Function Fits(schema As TableSchema3) As Boolean
        Dim columns As IReadOnlyList(Of ColumnDefinition) = schema.GetColumns()
        If _entries.Count > columns.Count OrElse _entries.Count < schema.GetPresentColumnCount() Then
            Return False
        End If
        For index As Integer = 0 To _entries.Count - 1
            Dim column As ColumnDefinition = columns(index)
            Dim kind As SerialType = _entries(index).GetSerialType()
            _reporter.OnField(_entries(index), column, schema)
            If Not column.GetValues().Contains(kind) Then
                Return False
            End If
            If kind = SerialType.String OrElse kind = SerialType.Blob Then
                Dim size As Long = _contentSizes(index)
                If size < column.GetMinValue() OrElse size > column.GetMaxValue() Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Looks backwards for the rowid varint ending just before the header, and the payload length
    ''' varint before it. The pair is taken only when the payload length equals the size the header
    ''' gives, trying the shortest varints first.
    ''' </summary>
    Private Sub FindCellPrefix()
        Dim reach As Integer = CInt(Math.Min(_startOffset, 2L * ByteSequenceScanner.MaxSequenceLength))
        If reach < 2 Then
            Return
        End If
        _reader.BaseStream.Seek(_startOffset - reach, SeekOrigin.Begin)
        Dim buffer As Byte() = _reader.ReadBytes(reach)
        Dim finish As Integer = buffer.Length
        For rowIdLength As Integer = 1 To Math.Min(ByteSequenceScanner.MaxSequenceLength, finish - 1)
            Dim rowId As Long
            Dim length As Integer
            If Not ByteSequenceScanner.TryDecode(buffer, finish - rowIdLength, rowId, length) OrElse length <> rowIdLength Then
                Continue For
            End If
            Dim rowIdStart As Integer = finish - rowIdLength
            For payloadLength As Integer = 1 To Math.Min(ByteSequenceScanner.MaxSequenceLength, rowIdStart)
                Dim payload As Long
                If ByteSequenceScanner.TryDecode(buffer, rowIdStart - payloadLength, payload, length) AndAlso length = payloadLength AndAlso payload = _totalSize Then
                    _rowId = rowId
                    _checkpoint = _startOffset - reach + rowIdStart - payloadLength
                    _reporter.OnOffset(_checkpoint)
                    Return
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' SQLite keeps a table leaf cell's payload on its page when it fits in U-35 bytes (U the page
    ''' size); a longer one keeps M + (P - M) mod (U - 4) bytes there if that fits, else M, with M =
    ''' (U - 12) * 32 / 255 - 23. The rest goes to overflow pages.
    ''' </summary>
    Friend Shared Function GetLocalPayloadSize(payloadSize As Long, pageSize As Integer) As Long
        Dim maxLocal As Long = pageSize - 35L
        If payloadSize <= maxLocal Then
            Return payloadSize
        End If
        Dim minLocal As Long = (pageSize - 12L) * 32L \ 255L - 23L
        Dim local As Long = minLocal + (payloadSize - minLocal) Mod (pageSize - 4L)
        If local > maxLocal Then
            local = minLocal
        End If
        Return local
    End Function

    Private Shared Function ToSerialType(code As Long) As SerialType
        If code >= 12L Then
            Return If(code Mod 2L = 0L, SerialType.Blob, SerialType.String)
        End If
        Return CType(code, SerialType)
    End Function

    ''' <summary>
    ''' Bytes a value of the serial type takes: 0 to 9 are fixed, 12 and up give their length.
    ''' </summary>
    Private Shared Function GetContentSize(code As Long) As Long
        Select Case code
            Case 0L, 8L, 9L
                Return 0L
            Case 1L To 4L
                Return code
            Case 5L
                Return 6L
            Case 6L, 7L
                Return 8L
            Case Else
                Return (code - 12L) \ 2L
        End Select
    End Function

End Class
