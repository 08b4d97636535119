' Reads raw on-disk values: little-endian integers, GUIDs and timestamps from byte arrays, whole
' or partial reads from an IBuffer, and integer rounding for sizes. ReadAll and the first
' ReadFully both rely on the looping ReadFully, and the signed and 64-bit readers are built on
' ToUInt32LittleEndian.
Imports System.IO

Namespace DiscUtils
Public Class Utilities
    ''' <summary>
    ''' Converts a byte segment into a string, ensuring the 0 bucket is preserved.
    ''' </summary>
    ''' <param name="data">The array to convert.</param>
    ''' <param name="offset">The starting point.</param>
    ''' <param name="count">The number of bytes to convert.</param>
    ''' <returns>The string.</returns>
    Public Shared Function BytesToString(data As Byte(), offset As Integer, count As Integer) As String
        Dim content As Char() = New Char(count - 1) {}

        For i As Integer = 0 To count - 1
            ' Each byte becomes the char with the same code, 0 to 255, so no text decoding happens
            ' and a zero byte stays in the string.
            content(i) = Convert.ToChar(data(i + offset))
        Next

        Return New String(content)
    End Function

    ' Integer round-up divide
    Public Shared Function Ceil(numerator As Integer, denominator As Integer) As Integer
        ' For example, Ceil(10, 4) = 13 \ 4 = 3, while Ceil(8, 4) = 11 \ 4 = 2.
        Return (numerator + (denominator - 1)) \ denominator
    End Function

    Public Shared Function Ceil(numerator As Long, denominator As Long) As Long
        Return (numerator + (denominator - 1)) \ denominator
    End Function

    Public Shared Function Log2(val As Integer) As Integer
        If val = 0 Then Throw New ArgumentException("Zero has no logarithm", "val")
        Dim bit As Integer = 0
        ' Strips and counts trailing zero bits: 8 shifts three times down to 1 and returns 3,
        ' while 12 stops at 3 after two shifts and is rejected below.
        While (val And 1) <> 1
            val = val >> 1
            bit += 1
        End While

        If val = 1 Then
            Return bit
        Else
            Throw New ArgumentException("Value not an exact power of two", "val")
        End If
    End Function

    Public Shared Function ReadAll(buffer As IBuffer) As Byte()
        ' Reads from position 0 for the full capacity, so a buffer shorter than it claims raises
        ' the IOException.
        Return ReadFully(buffer, 0, CInt(buffer.Capacity))
    End Function

    Public Shared Function ReadDateTime(buffer As Byte(), offset As Integer) As DateTime
        Return DateConverter.FromFiletime(ToInt64LittleEndian(buffer, offset))
    End Function

    Public Shared Function ReadFully(buffer As IBuffer, pos As Long, count As Integer) As Byte()
        Dim result = New Byte(count - 1) {}

        ' The overload below may return fewer bytes when the buffer ends early; only a complete
        ' read is accepted.
        If ReadFully(buffer, pos, result, 0, count) = count Then
            Return result
        Else
            Throw New IOException("Attempt to read beyond end of file: reading " & count & " bytes")
        End If
    End Function

    Public Shared Function ReadFully(buffer As IBuffer, pos As Long, data As Byte(), offset As Integer, length As Integer) As Integer
        Dim totalRead = 0
        Dim numRead = buffer.Read(pos, data, offset, length)

        ' A Read returning 0 ends the loop, so the total is short only at end of data; each retry
        ' advances position and offset by the bytes already read.
        While numRead > 0
            totalRead += numRead
            If totalRead = length Then
                Exit While
            End If
            numRead = buffer.Read(pos + totalRead, data, offset + totalRead, length - totalRead)
        End While
        Return totalRead
    End Function

    Public Shared Function RoundUp(value As Long, unit As Long) As Long
        ' For example, RoundUp(10, 4) = (13 \ 4) * 4 = 12. A value already on a unit boundary is
        ' unchanged.
        Return ((value + (unit - 1)) \ unit) * unit
    End Function

    Public Shared Function RoundUp(value As Integer, unit As Integer) As Integer
        Return ((value + (unit - 1)) \ unit) * unit
    End Function

    Public Shared Function ToGuidLittleEndian(buffer As Byte(), offset As Integer) As Guid
        Dim bytes As Byte() = New Byte(15) {}
        ' Copies exactly 16 bytes; the Guid constructor reads the first three fields in
        ' little-endian order.
        Array.Copy(buffer, offset, bytes, 0, 16)
        Return New Guid(bytes)
    End Function

    Public Shared Function ToInt32LittleEndian(buffer As Byte(), offset As Integer) As Integer
        ' GetBytes and ToInt32 use the same machine byte order, so this reinterprets the unsigned
        ' bits as signed, e.g. FF FF FF FF gives -1.
        Return System.BitConverter.ToInt32(System.BitConverter.GetBytes(ToUInt32LittleEndian(buffer, offset)), 0)
    End Function

    Public Shared Function ToInt64LittleEndian(buffer As Byte(), offset As Integer) As Long
        Return System.BitConverter.ToInt64(System.BitConverter.GetBytes(ToUInt64LittleEndian(buffer, offset)), 0)
    End Function

    Public Shared Function ToUInt16LittleEndian(buffer As Byte(), offset As Integer) As UShort
        Return CUShort((CInt(buffer(offset + 1)) << 8 And &HFF00) Or (buffer(offset + 0) And &HFF))
    End Function

    Public Shared Function ToUInt32LittleEndian(buffer As Byte(), offset As Integer) As UInteger
        Return CUInt(((CInt(buffer(offset + 3)) << 24) And &HFF000000L) Or ((CInt(buffer(offset + 2)) << 16) And &HFF0000L) Or ((CInt(buffer(offset + 1)) << 8) And &HFF00L) Or (buffer(offset + 0) And &HFFL))
    End Function

    Public Shared Sub WriteBytesLittleEndian(val As UInt16, buffer As Byte(), offset As Int32)
        buffer(offset) = CByte(val And &HFF)
        buffer(offset + 1) = CByte((val >> 8) And &HFF)
    End Sub

    Public Shared Function ToUInt64LittleEndian(buffer As Byte(), offset As Integer) As ULong
        ' The four bytes at offset+4 form the high half and those at offset the low half.
        Return CULng(ToUInt32LittleEndian(buffer, offset + 4)) << 32 Or ToUInt32LittleEndian(buffer, offset + 0)
    End Function

    Public Shared Function FormatVolumeSerial(value As UInteger) As String
        ' Each 16-bit half prints as four hex digits, so &H12345678 gives "1234-5678".
        Dim vol1 = (value And &HFFFF0000UI) >> 16
        Dim vol2 = (value And &HFFFFUI)
        Return $"{vol1:X4}-{vol2:X4}"
    End Function
End Class
End Namespace
