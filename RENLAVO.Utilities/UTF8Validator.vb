' Decodes a byte buffer as strict UTF-8 once, in the constructor, then exposes the outcome: the
' decoded text, the bytes it occupies, the buffer's full length and whether decoding failed. Valid
' input is cut at the first NUL character, while invalid input keeps only a decodable prefix.
Imports System.Text
Imports RENLAVO.Utilities.Extensions

Public Class UTF8Validator

    ''' <summary>
    ''' Strict encoding object kept for GetByteCount, which therefore throws on text it cannot
    ''' encode, such as a lone surrogate.
    ''' </summary>
    Private validator As UTF8Encoding
    Private utf8EncodeException As Boolean
    Private byteLength As Integer
    Private sourceLength As Integer
    Private originalString As String = String.Empty

    Public Sub New(ByVal buffer As Byte())
        ValidateUTF8String(buffer)
    End Sub

    Public ReadOnly Property DecoderException As Boolean
        Get
            Return utf8EncodeException
        End Get
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Return byteLength
        End Get
    End Property

    Public ReadOnly Property OriginalLength As Integer
        Get
            Return sourceLength
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return originalString
        End Get
    End Property

    Public Function GetByteCount(ByVal value As String) As Integer
        Return validator.GetByteCount(value)
    End Function

    Private Sub ValidateUTF8String(ByVal buffer As Byte())
        Try
            validator = New UTF8Encoding(False, True)
            ' A Nothing buffer fails here with an exception the Catch does not handle, so it
            ' leaves the constructor.
            sourceLength = buffer.Length()
            byteLength = buffer.Length()
            originalString = validator.GetString(buffer)
            Dim nullIndex As Integer = originalString.IndexOf(Chr(0))
            If nullIndex > -1 Then
                originalString = originalString.Truncate(nullIndex)
                ' Length becomes the byte size of the text kept before the NUL, while
                ' OriginalLength stays at the whole buffer.
                byteLength = validator.GetBytes(originalString).Length()
            End If
        Catch excp As DecoderFallbackException
            utf8EncodeException = True
            ' Index is the first bad byte, or (Mono) that less the bad byte count: then the bytes
            ' before the bad ones still decode.
            Dim index As Integer = excp.Index + excp.BytesUnknown.Length
            ' For bytes 41 42 FF, if Index is 2 and one byte is unknown, decoding 3 bytes throws
            ' again, so index falls back to 2 and Value becomes the two-character prefix with
            ' Length 2. No NUL trimming happens on this path.
            Try
                validator.GetString(buffer, 0, index)
            Catch
                index = excp.Index
            End Try
            FindEncodeMatch(buffer, index)
        End Try
    End Sub

    Private Sub FindEncodeMatch(ByVal buffer As Byte(), ByVal index As Integer)
        If index < 0 Then
            byteLength = 0
            originalString = String.Empty
        Else
            byteLength = index
            ' Encoding.UTF8 substitutes replacement characters rather than throwing, so decoding
            ' the prefix cannot raise here.
            originalString = Encoding.UTF8.GetString(buffer, 0, byteLength)
        End If
    End Sub

End Class
