' Copies a raw block of the stream into the shared container. It seeks four bytes past the section
' start, reads a big-endian count, returns to the start, and reads 128 bytes per count. The block
' is stored with the start and end offsets as a serialized dictionary, keyed by the start offset.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.IO
Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class SectionExtractor2 : Inherits RecordReader

#Region "Constructors"
    Public Sub New(br As BinaryReader, contentStartOffset As Long, endoSectionOffset As Long, container As DictionaryPersistence)
        _offset2 = contentStartOffset
        _size = endoSectionOffset

        _reader2 = br
        _context = container
    End Sub
#End Region

#Region "Deserialize"

    Public Overrides Sub Parse()
        _context.SetKind(GetState())

        ReadPage()
    End Sub

    Private Sub ReadPage()
        Dim data As Byte() = Nothing
        Dim readSize As Integer

        Try
            _reader2.BaseStream.Seek(_offset2 + 4, SeekOrigin.Begin)

            Dim integer32 = _reader2.ReadInt32BE()
            ' A count of 3 gives 384 bytes; a count above 16777215 overflows Integer and lands in
            ' the Catch.
            readSize = integer32 * 128

            ' After the four-byte count the position is start + 8, so stepping back eight returns
            ' to the section start.
            _reader2.BaseStream.Seek(-8, SeekOrigin.Current)
            data = _reader2.ReadBytes(readSize)

        Catch

            ' A seek, read or overflow failure marks the section invalid and stores nothing.
            _isValid = False
            Return

        End Try

        Dim d As New Dictionary(Of Integer, Object) From {
            {0, data},
            {1, _offset2},
            {2, _size}
        }

        Dim bytes() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(d)
        _context.StoreBytes(bytes, _offset2)
        _isValid = True
    End Sub

#End Region
End Class
