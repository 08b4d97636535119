' Encodes a string with a given Encoding, runs the bytes through UTF8Validator, and keeps the
' resulting text together with a byte count and a character count.
Imports System.Text
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class EncodedText

    Private _byteCount As Integer
    Private _charCount As Integer
    Private _text As String = String.Empty

    Public Sub New(value As String, textEncoding As Encoding)
        ' Null or empty input skips decoding, so the text stays empty and both counts stay 0, and
        ' no encoding is required.
        If Not String.IsNullOrEmpty(value) Then
            If textEncoding Is Nothing Then
                Throw New ArgumentNullException(StringResources2.GetString(-1982261747))
            End If
            Decode(textEncoding.GetBytes(value))
        End If
    End Sub

    Public Function HasUnreadChars() As Boolean
        Return _byteCount < _charCount
    End Function

    Public Function GetByteCount() As Integer
        Return _byteCount
    End Function

    Public Function GetCharCount() As Integer
        Return _charCount
    End Function

    Public Function GetText() As String
        Return _text
    End Function

    Private Sub Decode(bytes As Byte())
        Dim validator As New UTF8Validator(bytes)
        _text = validator.Value
        _byteCount = validator.Length
        _charCount = validator.OriginalLength
        ' When the validated text contains non-printable characters, the byte count is recomputed
        ' from that text instead of being taken from validator.Length.
        If _text.ContainsNonPrintableChars(_text) Then
            _byteCount = validator.GetByteCount(_text)
        End If
    End Sub

End Class
