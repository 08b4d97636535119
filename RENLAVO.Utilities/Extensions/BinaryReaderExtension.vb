Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Extensions
    ''' <summary>
    ''' Position checks, big-endian numbers and strings read from a BinaryReader. The numeric
    ''' readers take their bytes through RENLAVO's BitConverter big-endian helpers.
    ''' </summary>
    Public Module BinaryReaderExtension

        <Extension>
        Public Sub Skip(reader As BinaryReader, count As Long)
            reader.BaseStream.Seek(count, SeekOrigin.Current)
        End Sub

        ''' <summary>
        ''' True when count more bytes lie between the position and the end of the stream.
        ''' </summary>
        <Extension>
        Public Function CanRead(reader As BinaryReader, count As Long) As Boolean
            Return count >= 0 AndAlso reader.BytesLeft() >= count
        End Function

        <Extension>
        Public Function BytesLeft(reader As BinaryReader) As Long
            Return reader.BaseStream.Length - reader.BaseStream.Position
        End Function

        <Extension>
        Public Function ReadGuid(reader As BinaryReader) As Guid
            Return New Guid(reader.ReadExactly(16))
        End Function

        <Extension>
        Public Function ReadUInt16BE(reader As BinaryReader) As UShort
            Return BitConverter.ToUInt16BigEndian(reader.ReadExactly(2), 0)
        End Function

        <Extension>
        Public Function ReadInt32BE(reader As BinaryReader) As Integer
            Return BitConverter.ToInt32BigEndian(reader.ReadExactly(4), 0)
        End Function

        <Extension>
        Public Function ReadUInt32BE(reader As BinaryReader) As UInteger
            Return BitConverter.ToUInt32BigEndian(reader.ReadExactly(4), 0)
        End Function

        <Extension>
        Public Function ReadUInt64BE(reader As BinaryReader) As ULong
            Return BitConverter.ToUInt64BigEndian(reader.ReadExactly(8), 0)
        End Function

        <Extension>
        Public Function ReadSingleBE(reader As BinaryReader) As Single
            Dim data As Byte() = reader.ReadExactly(4)
            Array.Reverse(data)
            Return System.BitConverter.ToSingle(data, 0)
        End Function

        <Extension>
        Public Function ReadDoubleBE(reader As BinaryReader) As Double
            Dim data As Byte() = reader.ReadExactly(8)
            Array.Reverse(data)
            Return System.BitConverter.ToDouble(data, 0)
        End Function

        ''' <summary>
        ''' Reads an unsigned big-endian integer of size bytes (1 to 8).
        ''' </summary>
        <Extension>
        Public Function ReadSizedUIntBE(reader As BinaryReader, size As Integer) As ULong
            If size < 1 OrElse size > 8 Then Throw New ArgumentOutOfRangeException(NameOf(size))
            Dim value As ULong = 0
            For Each b As Byte In reader.ReadExactly(size)
                value = (value << 8) Or b
            Next
            Return value
        End Function

        ''' <summary>
        ''' Reads count bytes in the given encoding; trailing NULs are kept.
        ''' </summary>
        <Extension>
        Public Function ReadAnsiString(reader As BinaryReader, count As Integer, encoding As Encoding) As String
            Return encoding.GetString(reader.ReadExactly(count))
        End Function

        <Extension>
        Public Function ReadAnsiString(reader As BinaryReader, count As Integer, codePage As Integer) As String
            Return reader.ReadAnsiString(count, Encoding.GetEncoding(codePage))
        End Function

        ''' <summary>
        ''' Reads byteCount bytes of UTF-16 big endian text, cut at the first NUL.
        ''' </summary>
        <Extension>
        Public Function ReadUnicodeStringBE(reader As BinaryReader, byteCount As Integer) As String
            Dim text As String = Encoding.BigEndianUnicode.GetString(reader.ReadExactly(byteCount))
            Dim nul As Integer = text.IndexOf(ChrW(0))
            Return If(nul < 0, text, text.Substring(0, nul))
        End Function

        ''' <summary>
        ''' Reads UTF-16 little endian characters up to a NUL (consumed) or maxLength characters.
        ''' </summary>
        <Extension>
        Public Function ReadUnicodeStringWithMaxLength(reader As BinaryReader, maxLength As Integer) As String
            Dim sb As New StringBuilder()
            Do While sb.Length < maxLength
                Dim c As Char = ChrW(reader.ReadUInt16())
                If c = ChrW(0) Then Exit Do
                sb.Append(c)
            Loop
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Reads UTF-16 little endian characters up to and including a NUL. Running off the
        ''' stream throws EndOfStreamException.
        ''' </summary>
        <Extension>
        Public Function ReadNullTerminatedUnicodeString(reader As BinaryReader) As String
            Return reader.ReadUnicodeStringWithMaxLength(Integer.MaxValue)
        End Function

        <Extension>
        Public Function ReadNullTerminatedAnsiString(reader As BinaryReader, codePage As Integer) As String
            Return reader.ReadNullTerminatedAnsiString(Encoding.GetEncoding(codePage))
        End Function

        <Extension>
        Public Function ReadNullTerminatedAnsiString(reader As BinaryReader, encoding As Encoding) As String
            Return ReadNullTerminatedBytes(reader, encoding, Integer.MaxValue)
        End Function

        <Extension>
        Public Function ReadNullTerminatedAnsiString(reader As BinaryReader, codePage As Integer, maxLength As Integer) As String
            Return ReadNullTerminatedBytes(reader, Encoding.GetEncoding(codePage), maxLength)
        End Function

        <Extension>
        Public Function ReadNullTerminatedString(reader As BinaryReader, encoding As Encoding) As String
            Return ReadNullTerminatedBytes(reader, encoding, Integer.MaxValue)
        End Function

        ''' <summary>
        ''' Reads bytes up to and including a NUL and decodes those before it. Returns Nothing when
        ''' the stream ends, or maxLength bytes pass, before a NUL.
        ''' </summary>
        Private Function ReadNullTerminatedBytes(reader As BinaryReader, encoding As Encoding, maxLength As Integer) As String
            Dim bytes As New List(Of Byte)
            Do
                If bytes.Count >= maxLength OrElse reader.BytesLeft() <= 0 Then Return Nothing
                Dim b As Byte = reader.ReadByte()
                If b = 0 Then Exit Do
                bytes.Add(b)
            Loop
            Return encoding.GetString(bytes.ToArray())
        End Function

        ''' <summary>
        ''' Moves back over up to size bytes before the position, reads them and leaves the
        ''' position at their start, so buffer(i) lies at Position + i.
        ''' </summary>
        <Extension>
        Public Function ReverseFillBuffer(reader As BinaryReader, size As Integer) As Byte()
            Dim count As Integer = CInt(Math.Min(size, reader.BaseStream.Position))
            reader.BaseStream.Seek(-count, SeekOrigin.Current)
            Dim buffer As Byte() = reader.ReadBytes(count)
            reader.BaseStream.Seek(-buffer.Length, SeekOrigin.Current)
            Return buffer
        End Function

        ''' <summary>
        ''' The bytes from the position to the end of the stream.
        ''' </summary>
        <Extension>
        Public Function ReadToEnd(reader As BinaryReader) As Byte()
            Return reader.ReadBytes(CInt(reader.BytesLeft()))
        End Function

        <Extension>
        Private Function ReadExactly(reader As BinaryReader, count As Integer) As Byte()
            Dim bytes As Byte() = reader.ReadBytes(count)
            If bytes.Length <> count Then Throw New EndOfStreamException()
            Return bytes
        End Function

    End Module
End Namespace
