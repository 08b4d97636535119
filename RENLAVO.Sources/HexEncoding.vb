''' <summary>
''' Converts between bytes and text. DecodeBytes reads a byte array in a given code page. HexToBytes
''' checks its input with IsHexString and then parses it two characters per byte. Empty input gives
''' an empty string or Nothing instead of an error.
''' </summary>
Friend NotInheritable Class HexEncoding
    Friend Shared Function DecodeBytes(ByVal data As Byte(), ByVal codePage As Integer) As String
        If data Is Nothing OrElse data.Length = 0 Then
            Return String.Empty
        End If

        Dim text As String = System.Text.Encoding.GetEncoding(codePage).GetString(data)
        If String.IsNullOrEmpty(text) Then
            Return String.Empty
        End If

        ' Only NUL characters are trimmed, from both ends, so spaces and other padding stay in the
        ' result.
        Return text.Trim(New Char() {Convert.ToChar(0)})
    End Function 'DecodeBytes

    Friend Shared Function HexToBytes(ByVal value As String) As Byte()
        Dim position As Integer
        Dim result As Byte()

        Try
            If String.IsNullOrEmpty(value) Then
                Return Nothing
            End If

            If Not IsHexString(value) Then
                Return Nothing
            End If

            If value.Length Mod 2 <> 0 Then
                ' Input of odd length gets a resource string put in front of it before it is split
                ' into two-character pairs.
                value = ResourceStrings.GetString(-412209807) & value
            End If

            Dim length As Integer = value.Length
            ' Each byte takes two characters, so "0AFF" gives a two-byte array holding 10 and 255.
            ReDim result(length \ 2 - 1)

            For position = 0 To length - 1 Step 2
                result(position \ 2) = Convert.ToByte(value.Substring(position, 2), 16)
            Next
        Catch ex As Exception
            Return Nothing
        End Try

        Return result
    End Function 'HexToBytes

    Friend Shared Function IsHexString(ByVal value As String) As Boolean
        If String.IsNullOrEmpty(value) Then
            Return False
        End If

        ' Upper-casing first lets lowercase a to f pass the A to F range check, so "1af" is
        ' accepted.
        value = value.ToUpperInvariant()

        For Each character As Char In value
            Dim code As Integer = Convert.ToInt32(character)
            If code < 48 OrElse code > 57 Then
                If code < 65 OrElse code > 70 Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function 'IsHexString
End Class 'HexEncoding
