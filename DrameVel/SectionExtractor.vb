' Reads a single binary record at a known offset in three steps. First a RecordHeader is read.
' Then a ShellItemTable is built from that header. Finally a StreamScanner matches the table
' against the FieldLayoutTable and DescriptorTable registered in _items. The matched record's type
' code picks StoredRecord for 1 or FileTimeRecord for 2, and that record's dictionary is
' serialized and stored at the original offset. A missing match, a flagged record or any exception
' sets _isValid to False instead of propagating.
Imports System.IO
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class SectionExtractor
    Inherits RecordReader

    Private _items As ItemCollection

    Public Sub New(reader As BinaryReader, offset As Long, size As Long, persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        InitializeItems()
        ReadRecord()
    End Sub

    Private Sub InitializeItems()
        _items = New ItemCollection(ToString())
        _items.AddItem(New FieldLayoutTable())
        _items.AddItem(New DescriptorTable())
    End Sub

    Private Sub ReadRecord()
        Dim header As RecordHeader
        Dim table As ShellItemTable
        Dim scanner As StreamScanner

        Try
            header = New RecordHeader(_offset2)
            header.ReadFrom(_reader2)
            ' The table is built from the header just read together with _size and 32768, so the
            ' header must be read first.
            table = New ShellItemTable(header, _size, 32768)
            table.ReadFrom(_reader2)
            scanner = New StreamScanner(_reader2, table)
            scanner.Scan(_items)

            If Not scanner.HasMatch() Then
                _isValid = False
                Return
            End If

            Dim record As BinaryRecordBase = Nothing
            Select Case scanner.GetMatchedRecord().GetTypeCode()
                Case 1
                    record = New StoredRecord(table, scanner.GetMatchedRecord())
                Case 2
                    record = New FileTimeRecord(table, scanner.GetMatchedRecord())
            End Select

            record.ReadFrom(_reader2)
            Dim values As Dictionary(Of Integer, Object) = record.BuildDictionary()

            ' A flagged record or a Nothing dictionary marks the extractor invalid and stores
            ' nothing.
            If record Is Nothing OrElse record.IsFlagged() OrElse values Is Nothing Then
                _isValid = False
                Return
            End If

            Dim data As Byte() = DictionarySerializer.Serialize(values)
            _context.StoreBytes(data, _offset2)

        Catch ex As Exception
            _isValid = False
        End Try
    End Sub

    ''' <summary>
    ''' Treats descriptor.GetTimestamp() as an absolute stream position. A first Int32 equal to
    ''' 1933059 passes at once. Otherwise the Int32 24 bytes further on must be non-zero, and the
    ''' Int64 36 bytes further on must not be Long.MaxValue. Reading past the end throws, and the
    ''' exception is caught and returns False.
    ''' </summary>
    Friend Shared Function IsValidHeader(reader As BinaryReader, match As Match, descriptor As ArtifactDescriptor) As Boolean
        Try
            reader.BaseStream.Seek(descriptor.GetTimestamp(), SeekOrigin.Begin)
            If reader.ReadInt32() = 1933059 Then
                Return True
            End If

            reader.BaseStream.Seek(descriptor.GetTimestamp() + 24L, SeekOrigin.Begin)
            If reader.ReadInt32() = 0 Then
                Return False
            End If

            reader.BaseStream.Seek(descriptor.GetTimestamp() + 36L, SeekOrigin.Begin)
            If reader.ReadInt64() = Long.MaxValue Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
