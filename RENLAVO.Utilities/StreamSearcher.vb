Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class StreamSearcher

    Private _bufferLength As Integer = 262144
    Private _overlap As Integer = 512

    ' Instance variables
    Private ReadOnly stream As Stream
    Private ReadOnly start As Long
    Private ReadOnly length As Long
    ''' <summary>
    ''' Code page 28591 (ISO-8859-1) maps every byte to exactly one character, so a match index
    ''' in the decoded string equals its byte offset in the buffer.
    ''' </summary>
    Private ReadOnly encoding1 As Encoding = System.Text.Encoding.GetEncoding(28591)

    ''' <summary>
    ''' Create a new instance of <see cref="StreamSearcher"/>.
    ''' </summary>
    ''' <param name="stream">The <see cref="Stream"/> to search.</param>
    ''' <param name="offset">The start seek position.</param>
    ''' <param name="length">The length in bytes.</param>
    Public Sub New(ByVal stream As Stream, ByVal offset As Long, ByVal length As Long)
        If stream Is Nothing Then Throw New ArgumentNullException("stream")

        If stream.Length = 0 Then Throw New ArgumentException("Empty Stream", NameOf(stream))

        ' The offset must point inside the stream, so an empty stream can never be searched. A
        ' length of zero is allowed.
        If offset < 0 OrElse offset >= stream.Length Then Throw New ArgumentOutOfRangeException("startPosition", "Value must be within the stream")

        If length < 0 OrElse (offset + length) > stream.Length Then Throw New ArgumentOutOfRangeException("length", "Must not extend beyond the end of the stream")

        Me.stream = stream
        Me.start = offset
        Me.length = length

    End Sub

    ''' <summary>
    ''' Gets or sets the number of bytes that is searched across each loop. Must be larger than the overlap property.
    ''' </summary>
    Public Property BufferLength() As Integer
        Get
            Return _bufferLength
        End Get
        Set(ByVal value As Integer)
            ' Not validated. The value is the loop step, so it must be positive, and each pass
            ' reads BufferLength plus Overlap bytes.
            _bufferLength = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the number of bytes that each loop will overlap the pervious loops buffer by. A larger number will allow searching for larger patterns but will slow the search process.
    ''' </summary>
    Public Property Overlap() As Integer
        Get
            Return _overlap
        End Get
        Set(value As Integer)
            ' Consecutive windows share this many bytes. A match up to Overlap bytes long that
            ' crosses a window edge is therefore still found whole in the next window.
            _overlap = value
        End Set
    End Property

    ''' <summary>
    ''' Searches forwards from the start offset for a pattern and returns the absolute position of the match.
    ''' </summary>
    ''' <param name="pattern">The string pattern to search for.</param>
    ''' <returns>-1 if no match was found.</returns>
    Public Function FindPattern(ByVal pattern As String) As Long
        Return Search(New Regex(pattern))
    End Function

    ''' <summary>
    ''' Searches forwards from the start offset for a pattern and returns the absolute position of the match.
    ''' </summary>
    ''' <param name="pattern">The string pattern to search for.</param>
    ''' <param name="options">RegexOptions for setting case sensitivity.</param>
    ''' <returns>-1 if no match was found.</returns>
    Public Function FindPattern(ByVal pattern As String, ByVal options As RegexOptions) As Long
        Return Search(New Regex(pattern, options))
    End Function

    ''' <summary>
    ''' Searches forwards from the start offset for a pattern and returns the absolute position of the match.
    ''' </summary>
    ''' <param name="rx">A regular expression object to search with.</param>
    ''' <returns>-1 if no match was found.</returns>
    Public Function FindPattern(ByVal rx As Regex) As Long
        Return Search(rx)
    End Function

    Private Function Search(ByVal exp As Regex) As Long

        Dim position As Long
        ' With the defaults the buffer is 262144 + 512 = 262656 bytes, or the searched length
        ' if that is smaller.
        Dim buffer As Byte() = New Byte(CInt(Math.Min(_bufferLength + _overlap, length)) - 1) {}
        Dim bufferReadLength As Integer
        Dim match As Long = -1

        ' Starting at the start position loop through the stream in chunks of bufferLength.
        For position = start To start + length Step _bufferLength
            ' Seeks on every pass because the previous Read left the stream Overlap bytes past
            ' the next window start.
            stream.Seek(position, SeekOrigin.Begin)

            ' No read goes past start + length, so the final pass there reads nothing and stops
            ' the loop. A zero length stops it at once, and the method returns -1.
            bufferReadLength = stream.Read(buffer, 0, CInt(Math.Min(buffer.Count(), start + length - position)))

            ' If we the read fails, then stop the searching.
            If bufferReadLength = 0 Then Exit For

            ' If the match is found then keep its absolute position and exit the loop.
            match = WorkingSearch(exp, buffer, position, bufferReadLength)
            ' Windows are scanned in order, so the result is the first match in the earliest
            ' window that contains one.
            If match <> -1 Then Exit For
        Next

        Return match
    End Function

    Private Function WorkingSearch(ByVal rx As Regex, ByVal b As [Byte](), ByVal relPosition As Long, ByVal bufferLength As Integer) As Long
        ' Use actual number of bytes we have read into the buffer.
        Dim stringBuffer As String = encoding1.GetString(b, 0, bufferLength)
        Dim m As Match = rx.Match(stringBuffer)

        If m.Success Then
            ' relPosition is the absolute stream position of the window, so the result is an
            ' absolute offset. For example, a window at 262144 with match index 10 gives
            ' 262154.
            Return relPosition + m.Index
        Else
            Return -1
        End If
    End Function
End Class
