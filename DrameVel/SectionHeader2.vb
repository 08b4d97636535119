' Reads a section header from a BinaryReader at a known start offset and derives where the
' section's data begins. The three-argument constructor also takes a base offset, and then the
' relative size is computed up front instead of read. ReadFrom must run before the flags and
' lengths hold data, and ComputeDataOffset uses them.
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class SectionHeader2
    Implements IBinaryReadable

    Private _dataLength As UInteger
    Private _flags As HeaderFlags
    Private _hasPadding As Boolean
    Private _endPosition As Long
    Private _startOffset As Long
    Private _relativeSize As UInteger
    ''' <summary>
    ''' -1 means no base offset was given, so ReadFrom reads the relative size from the stream.
    ''' </summary>
    Private _baseOffset As Long = -1L

    Public Sub New(startOffset As Long, hasPadding As Boolean)
        _startOffset = startOffset
        _hasPadding = hasPadding
    End Sub

    Public Sub New(startOffset As Long, hasPadding As Boolean, baseOffset As Long)
        _startOffset = startOffset
        _hasPadding = hasPadding
        _baseOffset = baseOffset
        ' A base offset above startOffset gives a negative difference, which CUInt cannot hold.
        _relativeSize = CUInt(startOffset - baseOffset)
    End Sub

    Public Function GetDataLength() As UInteger
        Return _dataLength
    End Function

    Public Function GetFlags() As HeaderFlags
        Return _flags
    End Function

    Public Function GetHasPadding() As Boolean
        Return _hasPadding
    End Function

    Public Function GetEndPosition() As Long
        Return _endPosition
    End Function

    Public Function GetStartOffset() As Long
        Return _startOffset
    End Function

    Public Function ComputeDataOffset() As Long
        ' Start 1000 and relative size 200 give 800, or 768 with HasExtendedHeader set; when a
        ' base offset was given, this first step yields that base offset.
        Dim offset As Long = _startOffset - _relativeSize
        If (GetFlags() And HeaderFlags.HasExtendedHeader) = HeaderFlags.HasExtendedHeader Then
            offset = offset - 32L
        End If
        Return offset
    End Function

    Public Function GetRelativeSize() As UInteger
        Return _relativeSize
    End Function

    Public Sub ReadFrom(reader As BinaryReader) Implements IBinaryReadable.ReadFrom
        ' The first 8 bytes are skipped, so the end lands at start + 16 with a base offset or
        ' start + 20 without, plus 4 with padding; start 100 with no base offset and padding gives
        ' 124.
        reader.BaseStream.Seek(_startOffset + 8L, SeekOrigin.Begin)
        _flags = CType(reader.ReadInt32(), HeaderFlags)
        _dataLength = reader.ReadUInt32()
        If _baseOffset = -1L Then
            _relativeSize = reader.ReadUInt32()
        End If
        If _hasPadding Then
            reader.BaseStream.Seek(4L, SeekOrigin.Current)
        End If
        _endPosition = reader.BaseStream.Position
    End Sub

End Class
