Imports System.IO
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads one record of an ESE table at the hit: the block of its fixed columns under key 0 and the
''' bytes of each tagged column under the column's id, as the record's own column entries place
''' them. A record without tagged columns is not stored. Used for the Edge "TopSites" table, and by
''' its subclasses for the other ESE tables no column layout is kept for.
''' </summary>
Friend Class DictionaryLoader
    Inherits RecordReader

    Private Const PageSize As Integer = 32768

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = persistence
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ReadRecord()
    End Sub

    Private Sub ReadRecord()
        Try
            Dim header As New RecordHeader(_offset2)
            header.ReadFrom(_reader2)
            Dim table As New ShellItemTable(header, _size, PageSize)
            table.ReadFrom(_reader2)
            If table.GetPrimaryEntries().Count = 0 OrElse table.GetDataOffset() < table.GetIndexOffset() Then
                _isValid = False
                Return
            End If

            Dim values As New Dictionary(Of Integer, Object)()
            _reader2.BaseStream.Seek(table.GetIndexOffset(), SeekOrigin.Begin)
            values.Add(0, _reader2.ReadBytes(CInt(table.GetDataOffset() - table.GetIndexOffset())))
            For Each entry As VersionInfo In table.GetPrimaryEntries()
                _reader2.BaseStream.Seek(table.GetDataOffset() + entry.GetMinor(), SeekOrigin.Begin)
                values(entry.GetMajor()) = _reader2.ReadBytes(Math.Max(0, entry.GetBuild()))
            Next
            _context.StoreBytes(DictionarySerializer.Serialize(values), _offset2)
        Catch ex As IOException
            _isValid = False
        End Try
    End Sub

End Class

''' <summary>
''' A record of the Edge "Favorites" ESE table.
''' </summary>
Friend NotInheritable Class DictionaryLoader2
    Inherits DictionaryLoader

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
        MyBase.New(reader, offset, size, persistence)
    End Sub

End Class

''' <summary>
''' A record of the Edge "ReadingList" ESE table.
''' </summary>
Friend NotInheritable Class SerializedRecordProcessor
    Inherits DictionaryLoader

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
        MyBase.New(reader, offset, size, persistence)
    End Sub

End Class

''' <summary>
''' A record of the "DependencyEntry" table of the WebCache ESE database.
''' </summary>
Friend NotInheritable Class MetadataWriterTask
    Inherits DictionaryLoader

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
        MyBase.New(reader, offset, size, persistence)
    End Sub

End Class
