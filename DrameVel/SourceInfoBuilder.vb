' Resolves a position in a container stream to the file or files that hold it, and serializes the
' result. The constructor dispatches on the source type, casting reader.BaseStream to the matching
' stream class. It fills the path list, the file offset and the deleted flag. Serialize then
' writes them under keys 0, 1 and 2.
Imports System.IO
Imports RENLAVO.Sources
Imports RENLAVO.Utilities.DiscUtils
Imports RENLAVO.Sources.Streams.Zip
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class SourceInfoBuilder

    Private _fileOffset As Long
    Private _filePaths As List(Of String)
    Private _isDeleted As Boolean = False

    Public Sub New(reader As BinaryReader, sourceType As SourceType, offset As Long)
        Initialize(reader, sourceType, offset)
    End Sub

    Public Function Serialize() As Byte()
        Return DictionarySerializer.Serialize(ToDictionary())
    End Function

    Private Sub Initialize(reader As BinaryReader, sourceType As SourceType, offset As Long)
        ' A Nothing reader throws before anything is set, and a BaseStream of the wrong class
        ' makes DirectCast throw InvalidCastException.
        If reader Is Nothing Then
            Throw New ArgumentNullException(StringResources2.GetString(-1982279782))
        End If
        ' The list is created before dispatch, so ToDictionary always has one; for source types
        ' not listed, the result is offset 0, no paths and not deleted.
        _filePaths = New List(Of String)
        Select Case sourceType
            Case SourceType.L01
                Dim evfStream As EvfStream = DirectCast(reader.BaseStream, EvfStream)
                ReadEvfLocation(evfStream, offset)
            Case SourceType.Lx01
                Dim ex01Stream As Ex01Stream = DirectCast(reader.BaseStream, Ex01Stream)
                ReadEx01Location(ex01Stream, offset)
            Case SourceType.Zip
                Dim zipStream As ZipStream = DirectCast(reader.BaseStream, ZipStream)
                ReadZipLocation(zipStream, offset)
        End Select
    End Sub

    Private Sub ReadEvfLocation(stream As EvfStream, offset As Long)
        Dim indices As List(Of Integer) = stream.GetLVFFileIndex(offset)
        ' A Nothing or empty index list leaves the defaults untouched.
        If indices IsNot Nothing Then
            If indices.Count > 0 Then
                ' Every matching index contributes a path, but the offset and deleted flag come
                ' only from the first; e.g. indices 4 and 9 give two paths and an offset from
                ' GetLVFFileOffset(4, offset).
                For Each index As Integer In indices
                    _filePaths.Add(stream.GetLVFFilePath(index))
                Next
                _fileOffset = stream.GetLVFFileOffset(indices(0), offset)
                _isDeleted = stream.IsLVFFileDeleted(indices(0))
            End If
        End If
    End Sub

    Private Sub ReadEx01Location(stream As Ex01Stream, offset As Long)
        Dim indices As List(Of Integer) = stream.GetLEF2FileIndex(offset)
        If indices IsNot Nothing Then
            If indices.Count > 0 Then
                For Each index As Integer In indices
                    _filePaths.Add(stream.GetLEF2FilePath(index))
                Next
                _fileOffset = stream.GetLEF2FileOffset(indices(0), offset)
                _isDeleted = stream.IsLEF2FileDeleted(indices(0))
            End If
        End If
    End Sub

    Private Function ToDictionary() As Dictionary(Of Integer, Object)
        Dim dict As New Dictionary(Of Integer, Object)
        dict.Add(0, _fileOffset)
        dict.Add(1, _filePaths.ToArray())
        dict.Add(2, _isDeleted)
        Return dict
    End Function

    Private Sub ReadZipLocation(stream As ZipStream, offset As Long)
        Dim location As FileLocation = stream.GetFileLocation(offset)
        If location IsNot Nothing Then
            _filePaths.Add(location.FilePath)
            _fileOffset = location.Offset
            ' A zip location always reports not deleted.
            _isDeleted = False
        End If
    End Sub

End Class
