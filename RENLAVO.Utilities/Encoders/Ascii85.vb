Imports System.IO
Imports System.Text

Namespace Encoders
''' <summary>
''' Provides base-85 encoding services.
''' </summary>
Public Class Ascii85

    Private ReadOnly _MaxLineLength As Integer = 75

    ' An array in which the encoded string is created.
    Private ReadOnly _group As Byte()
    ' An array in which the decoded string is created.
    Private ReadOnly _tuple As Byte()
    ' The integer value of up to 5 registered ASCII-85 characters.
    Private _value As UInt32 = 0
    ' Number of characters in the current tuple.
    Private _count As Integer = 0
    ' For compactness:
    ' See http://en.wikipedia.org/wiki/Ascii85
    Private ReadOnly _zeroMark As Char = "z"c

    ''' <summary>
    ''' These are 85^4 down to 85^0, so the first character of a group is the most significant
    ''' digit.
    ''' </summary>
    Private ReadOnly _powers_of_85 As UInt32() = {52200625, 614125, 7225, 85, 1}

    ''' <summary>
    ''' Encode and Decode keep their state in instance fields, so one instance must not run two
    ''' calls at once. _group holds 5 encoded chars and _tuple holds 4 bytes.
    ''' </summary>
    Public Sub New()
        _group = CType(Array.CreateInstance(GetType(Byte), 5), Byte())
        _tuple = CType(Array.CreateInstance(GetType(Byte), 4), Byte())
    End Sub

    ''' <summary>
    ''' Gets or sets a flag that determines whether or not
    ''' begin and end-of-data marks are expected as part of
    ''' the the data stream.
    ''' </summary>
    ''' <remarks>
    ''' By default, this Is true. Setting this to false can
    ''' result In More compact data.
    ''' </remarks>
    Public Property EnforceMarks As Boolean = True

    ''' <summary>
    ''' Decodes an arbitrary string.
    ''' </summary>
    ''' <param name="s">Encoded data to be decoded.</param>
    ''' <returns>Decoded data.</returns>
    Public Function Decode(s As String) As String
        ' Clears state left over from any earlier call on this instance.
        Reset()

        ' The encoded data is expected to be present within
        ' universal start/end markers.
        If (EnforceMarks) Then
            If Not s.StartsWith("<~") OrElse Not s.EndsWith("~>") Then
                Throw New FormatException(String.Format("Missing {0}...{1} marks.", "<~", "~>"))
            End If
            If s.StartsWith("<~") Then s = s.Substring(2)
            If s.EndsWith("~>") Then s = s.Substring(0, s.Length - 2)
        End If

        Using ms = New MemoryStream()
            ' If we encounter the zero mark, not only must the current
            ' tuple count equal zero, the zero mark will replace five
            ' zero valued characters.
            Dim count = 0
            Dim i = 0
            Dim extended = False
            While i < s.Length
                Dim c = s.Chars(i)
                Select Case c
                    Case _zeroMark
                        ' 'z' may only stand between groups, never inside a partly read group.
                        If count <> 0 Then Throw New FormatException("The zero mark ('z') is only permitted if it replaces a group of five zeroes.")
                        _tuple(0) = 0
                        _tuple(1) = 0
                        _tuple(2) = 0
                        _tuple(3) = 0
                        ms.Write(_tuple, 0, _tuple.Length)
                        extended = False
                    ' These chars are skipped and do not count toward the five in a group.
                    Case ControlChars.Cr, ControlChars.Lf, ControlChars.Tab, ControlChars.NullChar, ControlChars.FormFeed, ControlChars.Back
                        'ignore whitespace
                        extended = False
                    Case Else
                        ' The valid data characters range from 33 to 117, inclusive.
                        If c < "!" OrElse c > "u" Then Throw New FormatException($"The character '{c}' is invalid.")

                        extended = True
                End Select

                If (extended) Then
                    ' Adds the digit (char code - 33) times its place weight. For example, '"'
                    ' (34) in the last place adds 1.
                    _value += CUInt((Asc(c) - 33I) * _powers_of_85(count))
                    count += 1

                    ' Five digits form one 32-bit word, which is split into 4 bytes, most
                    ' significant first.
                    If count = _group.Length Then
                        Quintuple()
                        ms.Write(_tuple, 0, _tuple.Length)
                        _value = 0
                        count = 0
                    End If
                End If

                i = i + 1
            End While

            ' If there are any characters left in the tuple,
            ' the final tuple will be padded on the right with
            ' 'u's to create a quintuple. After decoding, the
            ' same number of final bytes will be dropped as
            ' 'u's appended.
            If count > 0 Then
                ' A lone leftover char cannot complete even one byte, so it is rejected.
                If (count = 1) Then Throw New FormatException("Invalid tuple length")
                count -= 1
                _value += _powers_of_85(count)
                ' n leftover chars yield n - 1 bytes. For example, 3 chars give 2 bytes.
                Quintuple(count)
                For j As Integer = 0 To count - 1
                    ms.WriteByte(_tuple(j))
                Next j
            End If

            Return Encoding.UTF8.GetString(ms.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' Encodes an arbitrary byte array.
    ''' </summary>
    ''' <param name="ba">Data to be encoded.</param>
    ''' <returns>Encoded string.</returns>
    Public Function Encode(ba As Byte()) As String
        Reset()

        ' Capacity is sized at 5 chars per 4 input bytes.
        Dim sb = New StringBuilder(CInt(ba.Length * (_group.Length / _tuple.Length)))
        _count = 0
        If (EnforceMarks) Then AppendString(sb, "<~")
        Dim i = 0
        _value = 0
        For Each b In ba
            ' i counts the bytes already held (0 to 3). When i is 3, the current byte completes
            ' the group.
            If i >= _tuple.Length - 1 Then
                _value = _value Or b
                ' A full group whose value is zero is written as the single char 'z'.
                If _value = 0 Then
                    Append(sb, _zeroMark)
                Else
                    Quintuple(sb)
                End If
                _value = 0
                i = 0
            Else
                ' Byte i lands in bits 31 - 8i. For example, i = 0 shifts by 24.
                _value = _value Or (CUInt(b) << 24 - i * 8)
                i += 1
            End If
        Next
        ' i leftover bytes, with the missing low bytes left zero, produce i + 1 chars. For
        ' example, 2 bytes give 3 chars.
        If i > 0 Then Quintuple(i + 1, sb)
        If (EnforceMarks) Then AppendString(sb, "~>")

        Return sb.ToString()
    End Function

    Private Sub Reset()
        Array.Clear(_group, 0, _group.Length)
        Array.Clear(_tuple, 0, _tuple.Length)
        _value = 0
        _count = 0
    End Sub

    Private Sub Quintuple(sb As StringBuilder)
        Quintuple(_group.Length, sb)
    End Sub

    Private Sub Quintuple(bytes As Integer, sb As StringBuilder)
        For i = _group.Length - 1 To 0 Step -1
            ' Digits are filled from the last slot backwards, so _group(0) ends up most
            ' significant.
            _group(i) = CByte(_value Mod 85 + 33)
            _value = CUInt(_value \ 85)
        Next

        For j = 0 To bytes - 1
            Append(sb, Chr(_group(j)))
        Next
    End Sub

    Private Sub Quintuple()
        Quintuple(_tuple.Length)
    End Sub

    Private Sub Quintuple(bytes As Integer)
        For j = 0 To bytes - 1
            ' _tuple(0) receives the top byte of _value.
            _tuple(j) = CByte((_value >> 24 - j * 8) And &HFF)
        Next
    End Sub

End Class
End Namespace
