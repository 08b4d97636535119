Imports System.IO

''' <summary>
''' The 32-byte trailer of a binary property list ("bplist00"): after six unused bytes, the size of
''' an offset table entry, the size of an object reference, the object count, the top object and the
''' offset of the offset table, the last three as big-endian 64-bit numbers.
''' </summary>
Friend NotInheritable Class BinaryHeaderRecord
    Implements RENLAVO.Utilities.IBinaryReadable

    Private Const TrailerSize As Integer = 32

    Private ReadOnly _position As Long
    Private _isValid As Boolean
    Private _offsetSize As Integer
    Private _referenceSize As Integer
    Private _objectCount As Long
    Private _topObject As Long
    Private _offsetTableOffset As Long
    Private _bytesRead As Integer

    ''' <summary>
    ''' position is where the trailer starts, from the start of the property list.
    ''' </summary>
    Public Sub New(position As Long)
        _position = position
    End Sub

    Public Function GetIsValid() As Boolean
        Return _isValid
    End Function

    ''' <summary>
    ''' The size of the property list up to the trailer.
    ''' </summary>
    Public Function GetTotalLength() As Long
        Return _position
    End Function

    Public Function GetBytesRead() As Integer
        Return _bytesRead
    End Function

    ''' <summary>
    ''' Where the offset table starts.
    ''' </summary>
    Public Function GetOffset() As Long
        Return _offsetTableOffset
    End Function

    ''' <summary>
    ''' The number of objects, which is the number of offset table entries.
    ''' </summary>
    Public Function GetFirstValue() As Long
        Return _objectCount
    End Function

    ''' <summary>
    ''' The size in bytes of one offset table entry.
    ''' </summary>
    Public Function GetFormatType() As Integer
        Return _offsetSize
    End Function

    ''' <summary>
    ''' Valid when the sizes are 1 to 8 bytes, the top object is one of the objects and the offset
    ''' table lies between the header and the trailer.
    ''' </summary>
    Public Sub ReadFrom(reader As BinaryReader) Implements RENLAVO.Utilities.IBinaryReadable.ReadFrom
        _isValid = False
        _bytesRead = 0
        Try
            reader.BaseStream.Seek(_position, SeekOrigin.Begin)
            Dim trailer As Byte() = reader.ReadBytes(TrailerSize)
            _bytesRead = trailer.Length
            If trailer.Length < TrailerSize Then
                Return
            End If
            _offsetSize = trailer(6)
            _referenceSize = trailer(7)
            _objectCount = ReadBigEndian(trailer, 8)
            _topObject = ReadBigEndian(trailer, 16)
            _offsetTableOffset = ReadBigEndian(trailer, 24)
            _isValid = _offsetSize >= 1 AndAlso _offsetSize <= 8 AndAlso _referenceSize >= 1 AndAlso _referenceSize <= 8 AndAlso
                _objectCount > 0L AndAlso _topObject >= 0L AndAlso _topObject < _objectCount AndAlso
                _offsetTableOffset >= 8L AndAlso _offsetTableOffset < _position
        Catch ex As IOException
            _isValid = False
        End Try
    End Sub

    Private Shared Function ReadBigEndian(buffer As Byte(), start As Integer) As Long
        Dim value As Long = 0L
        For index As Integer = start To start + 7
            value = (value << 8) Or buffer(index)
        Next
        Return value
    End Function

End Class
