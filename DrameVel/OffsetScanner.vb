Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class OffsetScanner
    Private _reader As IO.BinaryReader
    Private _index As Integer
    Private _offset As Long
    Private _bufferSize As Integer

    Friend Sub New(reader As IO.BinaryReader, offset As Long, bufferSize As Integer)
        _reader = reader
        _offset = offset
        _bufferSize = bufferSize
    End Sub

    Public Function LastIndex() As Integer
        Return _index - 1
    End Function

    ''' <summary>
    ''' Returns -1 when the stream does not contain the start offset. Otherwise the loop runs count
    ''' + 1 times, or until it reaches the buffer's start, and each scan starts just before the
    ''' previous hit, so count = 0 gives one scan; LastIndex then gives the scans less one.
    ''' The result is relative to the stream position after the reverse fill, minus one.
    ''' </summary>
    Friend Function FindLastOffset(count As Integer) As Long
        Dim position As Integer
        Dim i As Integer
        Dim result As Long
        _index = 0
        If Not _reader.BaseStream.HasOffset(_offset) Then
            result = -1
        Else
            _reader.BaseStream.Seek(_offset, IO.SeekOrigin.Begin)
            Dim buffer() As Byte = _reader.ReverseFillBuffer(_bufferSize)
            Dim streamPosition As Long = _reader.BaseStream.Position
            position = buffer.Length
            For i = count To 0 Step -1
                If position = 0 Then Exit For
                position = ByteSequenceScanner.FindSequenceStart(buffer, position - 1)
                _index += 1
            Next
            result = streamPosition + position - 1L
        End If
        Return result
    End Function

    ''' <summary>
    ''' Walks back over every varint that the buffer before the start offset holds, and returns
    ''' where the first of them starts, counted as FindLastOffset counts. LastIndex then gives the
    ''' count that makes FindLastOffset return the same offset. Returns -1 when the stream does not
    ''' contain the start offset.
    ''' </summary>
    Friend Function GetDataLength() As Long
        Return FindLastOffset(Integer.MaxValue)
    End Function

    Friend Function FindByteOffset(value As Byte) As Long
        Dim i As Integer
        Dim result As Long
        Dim buffer() As Byte
        Dim streamPosition As Long
        Dim index As Integer
        If Not _reader.BaseStream.HasOffset(_offset) Then
            result = -1
        Else
            _reader.BaseStream.Seek(_offset, IO.SeekOrigin.Begin)
            buffer = _reader.ReverseFillBuffer(_bufferSize)
            streamPosition = _reader.BaseStream.Position
            For i = buffer.Length - 1 To 0 Step -1
                If buffer(i) = value Then
                    index = i - 1
                    Exit For
                End If
            Next
            ' If no byte equals value, index keeps its initial 0 and the result is the stream
            ' position after the fill.
            result = streamPosition + index
        End If
        Return result
    End Function

    Friend Function FindZeroOffset() As Long
        Return FindByteOffset(0)
    End Function

End Class
