' Shared helpers for converting between raw bytes, hex text, integers and decoded strings. Hex
' parsers built on TryParse return 0 when parsing fails instead of throwing, while ToByteArray
' returns Nothing. The string decoders drop zero-byte padding, either by trimming it or by cutting
' at the first NUL. Byte-order helpers come in two kinds: SwapEndian reverses a value or builds a
' reversed copy of an array, and the BigEndian readers fold bytes most significant first from an
' offset the caller gives. ToByteArray validates its input with IsHexString, and
' ULongToBytesBigEndian reverses bytes with the private in-place ReverseArray.
Imports RENLAVO.Utilities.Extensions

Public Class BitConverter

#Region " Public Methods "

    ''' <summary>
    ''' Returns a new array holding count copies of value; a count of 0 gives an empty array because
    ''' the upper bound becomes -1.
    ''' </summary>
    Public Shared Function FillArray(ByVal value As Byte, ByVal count As Integer) As Byte()

        Dim buffer(count - 1) As Byte

        For i As Integer = 0 To count - 1
            buffer(i) = value
        Next

        Return buffer
    End Function

    Public Shared Function GetByteLengthFromString(ByVal value As String, ByVal encoding As System.Text.Encoding) As Integer

        ' Null and empty both return 0 before the encoding is used. Otherwise the count depends on
        ' the encoding: "abc" is 3 bytes in UTF-8 and 6 in UTF-16.
        If String.IsNullOrEmpty(value) Then
            Return 0
        End If

        Return encoding.GetByteCount(value)
    End Function

    Public Shared Function IsHexString(ByVal hexString As String) As Boolean

        If String.IsNullOrEmpty(hexString) Then
            Return False
        End If

        ' Upper-casing a local copy lets lowercase a–f pass the 'A'–'F' range check below; any
        ' other character, such as a space or the x of a 0x prefix, fails.
        hexString = hexString.ToUpperInvariant()

        For Each c As Char In hexString
            Dim v As Integer = Convert.ToInt32(c)

            ' Character codes 48–57 are '0'–'9' and 65–70 are 'A'–'F'.
            If ((v >= 48) AndAlso (v <= 57)) OrElse ((v >= 65) AndAlso (v <= 70)) Then
                ' NOOP
            Else
                Return False
            End If
        Next

        Return True
    End Function

    Public Shared Function IsNumeric(ByVal numericString As String) As Boolean

        If String.IsNullOrEmpty(numericString) Then
            Return False
        End If

        For Each c As Char In numericString
            Dim v As Integer = Convert.ToInt32(c)

            ' Accepts digits plus ',', '-' and '.' (codes 44, 45, 46) in any position and any
            ' number. Only the character set is checked, not the format, so "-1,5" and "--" both
            ' pass while "1e3" fails.
            If ((v >= 48) AndAlso (v <= 57)) OrElse (v = 44) OrElse (v = 45) OrElse (v = 46) Then
                ' NOOP
            Else
                Return False
            End If
        Next

        Return True
    End Function

    Public Shared Function PadToBits(ByVal hexString As String, ByVal bitCount As Integer, Optional ByVal isLittleEndian As Boolean = True) As String

        ' Each hex digit holds 4 bits, so bitCount \ 4 is the target length: "AB" with bitCount 16
        ' gives a difference of 2. If the string is already longer than that, difference is
        ' negative and New String throws.
        Dim difference As Integer = ((bitCount \ 4) - (hexString.Length))

        ' Little-endian pads on the right ("AB" becomes "AB00"); big-endian pads on the left
        ' ("00AB").
        If isLittleEndian Then
            hexString &= New String("0"c, difference)
        Else
            hexString = New String("0"c, difference) & hexString
        End If

        Return hexString
    End Function

    ''' <summary>
    ''' HostToNetworkOrder reverses bytes only on a little-endian host and returns the value
    ''' unchanged on a big-endian one. The three signed overloads therefore depend on the host,
    ''' while the unsigned ones below swap on every host.
    ''' </summary>
    Public Overloads Shared Function SwapEndian(ByVal value As Short) As Short
        Return System.Net.IPAddress.HostToNetworkOrder(value)
    End Function

    Public Overloads Shared Function SwapEndian(ByVal value As Integer) As Integer
        Return System.Net.IPAddress.HostToNetworkOrder(value)
    End Function

    Public Overloads Shared Function SwapEndian(ByVal value As Long) As Long
        Return System.Net.IPAddress.HostToNetworkOrder(value)
    End Function

    Public Overloads Shared Function SwapEndian(ByVal value As UShort) As UShort
        ' Swaps the two bytes with shifts and masks: &H1234 becomes &H3412.
        Return CType(((&HFFUS And (value >> 8)) Or (&HFF00US And (value << 8))), UShort)
    End Function

    Public Overloads Shared Function SwapEndian(ByVal value As UInteger) As UInteger
        ' Each byte moves to its mirrored position: &H12345678 becomes &H78563412.
        Return CType(((&HFFUI And (value >> 24)) Or (&HFF00UI And (value >> 8)) Or (&HFF0000UI And (value << 8)) Or (&HFF000000UI And (value << 24))), UInteger)
    End Function

    Public Overloads Shared Function SwapEndian(ByVal value As ULong) As ULong
        ' The same mirroring over eight bytes, each mask keeping only the byte shifted into that
        ' slot: &H0102030405060708 becomes &H0807060504030201.
        Return CType(((&HFFUL And (value >> 56)) Or (&HFF00UL And (value >> 40)) Or (&HFF0000UL And (value >> 24)) Or CType((&HFF000000UL And (value >> 8)), ULong) Or CType((&HFF00000000UL And (value << 8)), ULong) Or CType((&HFF0000000000UL And (value << 24)), ULong) Or CType((&HFF000000000000UL And (value << 40)), ULong) Or CType((&HFF00000000000000UL And (value << 56)), ULong)), ULong)
    End Function

    Public Overloads Shared Function SwapEndian(ByVal buffer() As Byte) As Byte()

        ' Builds a reversed copy and leaves buffer as it was; an empty buffer gives length -1 and
        ' an empty result.
        Dim length As Integer = (buffer.Length - 1)
        Dim newArray(length) As Byte

        For x As Integer = 0 To length
            newArray(x) = buffer(length - x)
        Next

        Return newArray
    End Function

    Public Shared Function SwapNibbles(ByVal value As Byte) As Byte
        ' Exchanges the low and high 4 bits: &HAB becomes &HBA.
        Return CType(((value And &HFUS) << 4) Or ((value And &HF0US) >> 4), Byte)
    End Function

    Public Overloads Shared Function ToAnsiString(ByVal value() As Byte, ByVal codePage As Integer) As String

        If value.IsNullOrEmpty() Then
            Return String.Empty
        End If

        Dim str As String = System.Text.Encoding.GetEncoding(codePage).GetString(value)

        If String.IsNullOrEmpty(str) Then
            Return String.Empty
        End If

        ' Trim removes only leading and trailing zero characters. Padding at the end of a
        ' fixed-width field is dropped, but a NUL between two characters stays.
        Return str.Trim(Convert.ToChar(0))
    End Function

    Public Overloads Shared Function ToAnsiString(ByVal value() As Byte, ByVal count As Integer, ByVal codePage As Integer) As String

        If value.IsNullOrEmpty() Then
            Return String.Empty
        End If

        ' count is capped at the array length, so asking for 10 bytes of a 4-byte array decodes
        ' all 4.
        If count > value.Length Then
            count = value.Length
        End If

        Dim str As String = System.Text.Encoding.GetEncoding(codePage).GetString(value, 0, count)

        If String.IsNullOrEmpty(str) Then
            Return String.Empty
        End If

        Return str.Trim(Convert.ToChar(0))
    End Function

    Public Shared Function ToByte(ByVal hexString As String) As Byte

        Dim result As Byte
        ' HexNumber accepts hex digits without a 0x prefix. When parsing fails, result stays 0 and
        ' r is never read, so invalid text, overflow ("1FF") and "0" all return 0. "FF" returns
        ' 255.
        Dim r As Boolean = Byte.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Shared Function ToByteArray(ByVal hexString As String) As Byte()

        Try
            If String.IsNullOrEmpty(hexString) Then
                ' Null, empty and non-hex input all return Nothing rather than an empty array.
                Return Nothing
            End If

            If Not BitConverter.IsHexString(hexString) Then
                Return Nothing
            End If

            ' An odd digit count gets a leading zero so digits pair up from the right: "ABC"
            ' becomes "0ABC" and yields {&H0A, &HBC}.
            If ((hexString.Length Mod 2) <> 0) Then
                hexString = ("0"c & hexString)
            End If

            Dim length As Integer = hexString.Length
            Dim buffer(((length \ 2) - 1)) As Byte

            Dim i As Integer = 0
            Do While (i <= (length - 1))
                ' i is always even, so i / 2 is exact and each two-character slice fills the next
                ' byte.
                buffer(CInt((i / 2))) = Convert.ToByte(hexString.Substring(i, 2), 16)
                i += 2
            Loop

            Return buffer
        Catch
            Return Nothing
        End Try
    End Function

    Public Shared Function ToInt16(ByVal hexString As String) As Short

        Dim result As Short
        ' For signed types HexNumber reads the digits as a two's-complement bit pattern, so "FFFF"
        ' gives -1 and "8000" gives -32768.
        Dim r As Boolean = Short.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Shared Function ToInt32(ByVal hexString As String) As Integer

        Dim result As Integer
        Dim r As Boolean = Integer.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Overloads Shared Function ToInt64(ByVal hexString As String) As Long

        Dim result As Long
        Dim r As Boolean = Long.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Overloads Shared Function ToInt64(ByVal lowPart As UInteger, ByVal hiPart As UInteger) As Long
        Dim result As Long
        ' hiPart fills the upper 32 bits and lowPart the lower: hi 1 and low 2 give 4294967298. A
        ' hiPart of &H80000000 or more sets the sign bit, so hi and low both &HFFFFFFFF give -1.
        result = (result + (CLng(hiPart) << 32))
        result = (result + lowPart)
        Return result
    End Function

    Public Overloads Shared Function ToRegex(ByVal buffer() As Byte) As String

        If (buffer Is Nothing) OrElse (buffer.Length = 0) Then
            Return String.Empty
        Else
            ' Builds a regex alternation of hex pairs: {&H0A, &HFF} becomes "(0A|FF)".
            Return String.Format("({0})", System.BitConverter.ToString(buffer).Replace("-", "|"))
        End If
    End Function

    Public Shared Function ToSByte(ByVal hexString As String) As SByte

        Dim result As SByte
        Dim r As Boolean = SByte.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Overloads Shared Function ToString(ByVal buffer() As Byte) As String

        If (buffer Is Nothing) OrElse (buffer.Length = 0) Then
            Return String.Empty
        Else
            ' Removes the dashes that System.BitConverter.ToString inserts, giving uppercase hex
            ' such as "0AFF", which ToByteArray turns back into the same bytes.
            Return System.BitConverter.ToString(buffer).Replace("-", String.Empty)
        End If
    End Function

    Public Overloads Shared Function ToUint32(ByVal p1 As UShort, ByVal p2 As UShort) As UInteger
        Dim result As UInteger
        ' p1 becomes the high 16 bits and p2 the low: p1 1 and p2 2 give &H10002 (65538).
        result = (result + (CType(p1, UInteger) << 16))
        result = (result + p2)
        Return result
    End Function

    Public Overloads Shared Function ToUint32(ByVal hexString As String) As UInteger

        Dim result As UInteger
        Dim r As Boolean = UInt32.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Overloads Shared Function ToUint64(ByVal p1 As UShort, ByVal p2 As UShort, ByVal p3 As UShort, ByVal p4 As UShort) As ULong
        Dim result As ULong
        ' The words fill the result from most to least significant: 1, 2, 3, 4 gives
        ' &H0001000200030004.
        result = (result + (CType(p1, ULong) << 48))
        result = (result + (CType(p2, ULong) << 32))
        result = (result + (CType(p3, ULong) << 16))
        result = (result + p4)
        Return result
    End Function

    Public Overloads Shared Function ToUint64(ByVal hexString As String) As ULong

        Dim result As ULong
        Dim r As Boolean = UInt64.TryParse(hexString, System.Globalization.NumberStyles.HexNumber, Nothing, result)
        Return result
    End Function

    Public Overloads Shared Function ToUint64(ByVal highPart As UInteger, ByVal lowPart As UInteger) As ULong

        If (highPart = 0) Then
            Return CType(lowPart, ULong)
        End If

        ' highPart 1 and lowPart 2 give &H100000002; a zero highPart takes the shortcut above with
        ' the same result.
        Return CType(((CType(highPart, ULong) << 32) Or lowPart), ULong)
    End Function

    Public Shared Function ToUnicodeString(ByVal value() As Byte) As String

        If value.IsNullOrEmpty() Then
            Return String.Empty
        End If

        Dim str As String = System.Text.Encoding.Unicode.GetString(value)

        If String.IsNullOrEmpty(str) Then
            Return String.Empty
        End If

        Return str.Trim(Convert.ToChar(0))
    End Function

    Public Shared Function ToUnicodeString(ByVal value() As Byte, ByVal startIndex As Integer, ByVal length As Integer) As String
        ' Unlike the one-argument overload, this neither checks for an empty array nor trims NULs.
        ' startIndex and length count bytes, not characters.
        Return System.Text.Encoding.Unicode.GetString(value, startIndex, length)
    End Function

    Public Shared Function ToUnicodeStringBE(ByVal value() As Byte) As String

        If value.IsNullOrEmpty() Then
            Return String.Empty
        End If

        ' UnicodeEncoding(True, False, False) reads UTF-16 big-endian, with no byte-order mark and
        ' no exception on invalid bytes.
        Dim str As String = (New System.Text.UnicodeEncoding(True, False, False)).GetString(value)

        If String.IsNullOrEmpty(str) Then
            Return String.Empty
        End If

        Return str.Trim(Convert.ToChar(0))
    End Function

    Public Shared Function ToUTF8String(ByVal value() As Byte) As String

        Dim data As String = System.Text.Encoding.UTF8.GetString(value)

        ' Cuts at the first NUL instead of trimming, so the bytes for "AB", 0, "CD" return "AB".
        If (data.Contains(Convert.ToChar(0))) Then
            Dim idx As Integer = data.IndexOf(Convert.ToChar(0))
            Return data.Substring(0, idx)
        Else
            Return data
        End If
    End Function

#End Region

#Region "Private Methods"

    Public Shared Function ToInt16BigEndian(ByVal buffer() As Byte, ByVal offset As Integer) As Short

        ' Folds two bytes most significant first: {&H12, &H34} gives &H1234. Shifts do not check
        ' for overflow, so {&HFF, &HFF} gives -1. offset + 1 must lie inside buffer.
        Dim n As Short = 0

        For i As Integer = 0 To 1
            n = CType(((n << 8) Or buffer(offset + i)), Short)
        Next

        Return n
    End Function

    Public Shared Function ToUInt16BigEndian(ByVal buffer() As Byte, ByVal offset As Integer) As UShort

        Dim n As UShort = 0

        For i As Integer = 0 To 1
            n = CType(((n << 8) Or buffer(offset + i)), UShort)
        Next

        Return n
    End Function

    Public Shared Function ToInt32BigEndian(ByVal buffer() As Byte, ByVal offset As Integer) As Integer

        ' Reads the bytes at offset through offset + 3; a first byte of &H80 or more makes the
        ' result negative.
        Dim n As Integer = 0

        For i As Integer = 0 To 3
            n = ((n << 8) Or buffer(offset + i))
        Next

        Return n
    End Function

    Public Shared Function ToUInt32BigEndian(ByVal buffer() As Byte, ByVal offset As Integer) As UInteger

        Dim n As UInteger = 0

        For i As Integer = 0 To 3
            n = ((n << 8) Or buffer(offset + i))
        Next

        Return n
    End Function

    Public Shared Function ToInt64BigEndian(ByVal buffer() As Byte, ByVal offset As Integer) As Long

        Dim n As Long = 0

        For i As Integer = 0 To 7
            n = ((n << 8) Or buffer(offset + i))
        Next

        Return n
    End Function

    Public Shared Function ToUInt64BigEndian(ByVal buffer() As Byte, ByVal offset As Integer) As ULong

        Dim n As ULong = 0

        For i As Integer = 0 To 7
            n = ((n << 8) Or buffer(offset + i))
        Next

        Return n
    End Function

    Public Shared Function BytesToULongBigEndian(ByVal data() As Byte, ByVal index As Integer) As ULong
        Return BitConverter.ToUInt64BigEndian(data, index)
    End Function

    Public Shared Function ULongToBytesBigEndian(ByVal data As ULong) As Byte()

        ' GetBytes uses the host's byte order, so the reversal gives most-significant-first output
        ' only on a little-endian host, where &H0102030405060708 becomes {1, 2, 3, 4, 5, 6, 7, 8}.
        Dim netBytes() As Byte = System.BitConverter.GetBytes(data)
        ReverseArray(netBytes)
        Return netBytes
    End Function

    Private Shared Sub ReverseArray(bytes As Byte())
        ' Walks two indices inward and swaps until they meet, changing the caller's array; arrays
        ' of zero or one element are left unchanged.
        Dim i As Integer = 0
        Dim j As Integer = (bytes.Length - 1)
        Dim t As Byte

        Do While (i < j)
            t = bytes(i)
            bytes(i) = bytes(j)
            bytes(j) = t
            i += 1
            j -= 1
        Loop
    End Sub

#End Region

End Class
