Namespace Streams.Zip

    ''' <summary>
    ''' Reads the files of a zip archive as one stream: each file's uncompressed bytes follow the
    ''' previous file's, in the archive's order, and GetFileLocation traces an offset of the stream
    ''' back to its file. Folders take no room.
    ''' </summary>
    Public Class ZipStream
        Inherits Stream

        Private ReadOnly _archive As ZipFile
        Private ReadOnly _entries As New List(Of ZipEntry)
        Private ReadOnly _index As New EntryIndex()
        Private ReadOnly _length As Long
        Private _position As Long

        ' The entry being inflated, and how far into it the inflater is.
        Private _current As EntryRecord
        Private _reader As Stream
        Private _readerPosition As Long

        Public Sub New(filePath As String)
            _archive = ZipFile.Read(filePath)
            For Each entry As ZipEntry In _archive.Entries
                If entry.IsDirectory Then Continue For
                Dim record As New EntryRecord(_entries.Count, _length, entry)
                _index.GetEntries().Add(record.GetIndex(), record)
                _entries.Add(entry)
                _length += record.GetSize()
            Next
        End Sub

        ''' <summary>
        ''' Nothing when the offset lies outside every file.
        ''' </summary>
        Public Function GetFileLocation(offset As Long) As FileLocation
            Dim record As EntryRecord = FindEntry(offset)
            If record Is Nothing Then Return Nothing
            Return New FileLocation(record.GetName(), offset - record.GetOffset())
        End Function

        Private Function FindEntry(offset As Long) As EntryRecord
            For Each record As EntryRecord In _index.GetEntries().Values
                If offset >= record.GetOffset() AndAlso offset < record.GetOffset() + record.GetSize() Then Return record
            Next
            Return Nothing
        End Function

        Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
            Dim total As Integer = 0
            Do While count > 0 AndAlso _position < _length
                Dim record As EntryRecord = FindEntry(_position)
                Dim wanted As Long = _position - record.GetOffset()
                ' An inflater only goes forward: going back, or to another file, opens the file again.
                If record IsNot _current OrElse _readerPosition > wanted Then
                    If _reader IsNot Nothing Then _reader.Dispose()
                    _reader = _entries(record.GetIndex()).OpenReader()
                    _current = record
                    _readerPosition = 0
                End If
                Dim skip(4095) As Byte
                Do While _readerPosition < wanted
                    Dim skipped As Integer = _reader.Read(skip, 0, CInt(Math.Min(skip.Length, wanted - _readerPosition)))
                    If skipped = 0 Then Return total
                    _readerPosition += skipped
                Loop
                Dim bytesRead As Integer = _reader.Read(buffer, offset, CInt(Math.Min(count, record.GetSize() - wanted)))
                If bytesRead = 0 Then Exit Do
                _readerPosition += bytesRead
                _position += bytesRead
                offset += bytesRead
                count -= bytesRead
                total += bytesRead
            Loop
            Return total
        End Function

        Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
            Select Case origin
                Case SeekOrigin.Begin
                    Position = offset
                Case SeekOrigin.Current
                    Position = _position + offset
                Case SeekOrigin.End
                    Position = _length + offset
            End Select
            Return _position
        End Function

        Public Overrides ReadOnly Property CanRead As Boolean = True
        Public Overrides ReadOnly Property CanSeek As Boolean = True
        Public Overrides ReadOnly Property CanWrite As Boolean = False

        Public Overrides ReadOnly Property Length As Long
            Get
                Return _length
            End Get
        End Property

        Public Overrides Property Position As Long
            Get
                Return _position
            End Get
            Set(value As Long)
                If value < 0 Then Throw New IOException("An attempt was made to move the position before the beginning of the stream.")
                _position = value
            End Set
        End Property

        Public Overrides Sub Flush()
        End Sub

        Public Overrides Sub SetLength(value As Long)
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                If _reader IsNot Nothing Then _reader.Dispose()
                _archive.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
