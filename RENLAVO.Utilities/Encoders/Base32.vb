Imports System.Text

Namespace Encoders
''' <summary>
'''     Encodes byte arrays according to the Base-32 encoding specified in RFC 4648
''' </summary>
Public NotInheritable Class Base32
    ''' <summary>
    ''' Mapping table from 5-bit nibbles into Base32 characters.
    ''' </summary>
    Private Const _b32Chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ234567"

    ''' <summary>
    ''' Encodes an arbitrary set of bytes into a Base32 string.
    ''' </summary>
    ''' <param name="data">The data to encode.</param>
    ''' <returns>The Base32 encoded string.</returns>
    Public Shared Function Encode(data As Byte()) As String
        If data Is Nothing Then Throw New ArgumentNullException("data")

        If data.Length = 0 Then Return String.Empty

        ' The output is ceil(n / 5) * 8 chars including padding. For example, 7 bytes give 16
        ' chars.
        Dim outchars = New Char(CInt(Math.Truncate(Decimal.Ceiling(New Decimal(data.Length) / 5))) * 8 - 1) {}
        Dim o As Integer = 0
        Dim acc As Byte = 0
        ' [next] is the number of bits the pending char in acc still needs from the next byte.
        Dim [next] As Byte = 5
        For Each b In data
            acc = CByte(acc Or (CInt(b) >> (CByte(8 - [next]))))
            outchars(o) = _b32Chars(acc)
            o += 1

            ' When fewer than 3 bits are needed, at least 6 remain in the byte, so a second full
            ' char is emitted.
            If [next] < 3 Then
                acc = CByte((b >> (CByte(3 - [next]))) And &H1F)
                outchars(o) = _b32Chars(acc)
                o += 1
                [next] += 5
            End If

            [next] -= 3
            acc = (b << [next]) And &H1F
        Next

        ' Emits the final partial char, with its leftover bits zero-filled on the right.
        If o <> outchars.Length Then
            outchars(o) = _b32Chars(acc)
            o += 1
        End If

        While o < outchars.Length
            outchars(o) = "="c
            o += 1
        End While

        Return New String(outchars)
    End Function

    ''' <summary>
    ''' Decodes a Base32 encoded string to the underlying bytes.
    ''' </summary>
    ''' <param name="input">The string to decode.</param>
    ''' <returns>The decoded bytes.</returns>
    Public Shared Function Decode(input As String) As Byte()
        If input Is Nothing Then Throw New ArgumentNullException("input")

        If String.IsNullOrEmpty(input) Then Return New Byte() {}

        ' Padding is stripped and lower case is accepted.
        Dim inputChars = input.TrimEnd("="c).ToUpperInvariant().ToCharArray()

        If inputChars.Any(Function(c) _b32Chars.IndexOf(c) = -1) Then Throw New ArgumentException("Invalid Base32 input detected.")

        ' The output holds floor(chars * 5 / 8) bytes, and spare bits at the end are dropped. For
        ' example, 16 chars give 10 bytes.
        Dim output = New Byte(inputChars.Length * 5 \ 8 - 1) {}

        Dim o As Integer = 0
        Dim acc As Byte = 0
        Dim i As Integer
        ' [next] is the number of free bits left in acc.
        Dim [next] As Byte = 8
        For Each c In inputChars
            i = _b32Chars.IndexOf(c)

            If [next] > 5 Then
                acc = CByte(acc Or (i << CByte([next] - 5)))
                [next] -= 5
            Else
                acc = CByte(acc Or (i >> CByte(5 - [next])))
                output(o) = acc
                o += 1

                ' The low bits of i that did not fit start the next byte.
                acc = CByte((i << CByte(3 + [next])) And &HFF)
                [next] += 3
            End If
        Next

        Return output
    End Function
End Class
End Namespace
