Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Extensions
    Public Module StringExtension

        ''' <summary>
        ''' The first length characters, or the whole string when it is shorter.
        ''' </summary>
        <Extension>
        Public Function Truncate(value As String, length As Integer) As String
            If value Is Nothing OrElse value.Length <= length Then Return value
            Return value.Substring(0, length)
        End Function

        ''' <summary>
        ''' True when value holds text under the given comparison.
        ''' </summary>
        <Extension>
        Public Function Contains(value As String, text As String, comparison As StringComparison) As Boolean
            Return value.IndexOf(text, comparison) >= 0
        End Function

        ''' <summary>
        ''' Turns escape sequences such as \n, \t and \uXXXX into the characters they stand for.
        ''' </summary>
        <Extension>
        Public Function Unescape(value As String) As String
            Return System.Text.RegularExpressions.Regex.Unescape(value)
        End Function

        ''' <summary>
        ''' True when the text holds control or unassigned characters. printable receives the text
        ''' with each of them written as \xNN (or \uNNNN above &amp;HFF).
        ''' </summary>
        <Extension>
        Public Function ContainsNonPrintableChars(value As String, ByRef printable As String) As Boolean
            Dim found As Boolean = False
            Dim sb As New StringBuilder()
            For Each c As Char In If(value, String.Empty)
                If Char.IsControl(c) OrElse Char.GetUnicodeCategory(c) = Globalization.UnicodeCategory.OtherNotAssigned Then
                    found = True
                    sb.Append(If(AscW(c) <= &HFF, $"\x{AscW(c):X2}", $"\u{AscW(c):X4}"))
                Else
                    sb.Append(c)
                End If
            Next
            printable = sb.ToString()
            Return found
        End Function

        <Extension>
        Public Function ContainsUpperChars(value As String) As Boolean
            Return value IsNot Nothing AndAlso value.Any(AddressOf Char.IsUpper)
        End Function

        ''' <summary>
        ''' True when some character stands more than maxRepeat times in a row: with 2, "abbb" is
        ''' True and "abb" False.
        ''' </summary>
        <Extension>
        Public Function ContainsRepeatedCharacters(value As String, maxRepeat As Integer) As Boolean
            Dim run As Integer = 0
            For i As Integer = 0 To If(value, String.Empty).Length - 1
                run = If(i > 0 AndAlso value(i) = value(i - 1), run + 1, 1)
                If run > maxRepeat Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' True when the text holds a character that may not stand in a URI: a control
        ''' character, a space or one of "&lt;&gt;\^`{|}. errorMessage names the first one found.
        ''' </summary>
        <Extension>
        Public Function ContainsInvalidUriChars(value As String, ByRef errorMessage As String) As Boolean
            For i As Integer = 0 To If(value, String.Empty).Length - 1
                Dim c As Char = value(i)
                If Char.IsControl(c) OrElse c = " "c OrElse """<>\^`{|}".IndexOf(c) >= 0 Then
                    errorMessage = $"Invalid URI character 0x{AscW(c):X2} at index {i}"
                    Return True
                End If
            Next
            errorMessage = Nothing
            Return False
        End Function

        ''' <summary>
        ''' The MD5 hash of the text's UTF-8 bytes.
        ''' </summary>
        <Extension>
        Public Function GetMD5HashBytes(value As String) As Byte()
            Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                Return md5.ComputeHash(Encoding.UTF8.GetBytes(value))
            End Using
        End Function

    End Module
End Namespace
