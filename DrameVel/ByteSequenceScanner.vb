''' <summary>
''' SQLite variable-length integers ("varints"): one to nine bytes, big-endian, seven bits per byte
''' with the high bit set on every byte but the last; a ninth byte carries all eight bits.
''' </summary>
Friend NotInheritable Class ByteSequenceScanner

    Public Const MaxSequenceLength As Integer = 9

    ''' <summary>
    ''' Returns the index of the first byte of the varint whose last byte is at index, walking back
    ''' over the bytes that have the high bit set. It stops at the start of the buffer.
    ''' </summary>
    Public Shared Function FindSequenceStart(buffer As Byte(), index As Integer) As Integer
        If index <= 0 Then
            Return 0
        End If
        Dim start As Integer = index
        While start > 0 AndAlso index - start < MaxSequenceLength - 1 AndAlso (buffer(start - 1) And &H80) <> 0
            start -= 1
        End While
        Return start
    End Function

    ''' <summary>
    ''' The number of bytes the value takes as a varint. Negative values take nine.
    ''' </summary>
    Public Shared Function GetSequenceLength(value As Long) As Integer
        If value < 0 Then
            Return MaxSequenceLength
        End If
        Dim length As Integer = 1
        While length < 8 AndAlso value > &H7FL
            value >>= 7
            length += 1
        End While
        If length = 8 AndAlso value > &H7FL Then
            Return MaxSequenceLength
        End If
        Return length
    End Function

    ''' <summary>
    ''' Decodes the varint that starts at start. Returns False when the buffer ends inside it;
    ''' otherwise length is the number of bytes it took.
    ''' </summary>
    Public Shared Function TryDecode(buffer As Byte(), start As Integer, ByRef value As Long, ByRef length As Integer) As Boolean
        Dim result As Long = 0
        For index As Integer = 0 To MaxSequenceLength - 1
            If start + index >= buffer.Length OrElse start + index < 0 Then
                Return False
            End If
            Dim current As Byte = buffer(start + index)
            If index = MaxSequenceLength - 1 Then
                result = (result << 8) Or current
                value = result
                length = MaxSequenceLength
                Return True
            End If
            result = (result << 7) Or (current And &H7FL)
            If (current And &H80) = 0 Then
                value = result
                length = index + 1
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads one varint at the reader's position. Returns False at the end of the stream.
    ''' </summary>
    Public Shared Function TryRead(reader As IO.BinaryReader, ByRef value As Long, ByRef length As Integer) As Boolean
        Dim buffer As Byte() = reader.ReadBytes(MaxSequenceLength)
        Dim decoded As Boolean = TryDecode(buffer, 0, value, length)
        reader.BaseStream.Seek(If(decoded, length, 0) - buffer.Length, IO.SeekOrigin.Current)
        Return decoded
    End Function

End Class
