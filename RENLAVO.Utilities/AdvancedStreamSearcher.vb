Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Searches a stream for a regular expression window by window, gathering the stream offsets of
''' all matches. Each Find reads the next window; windows overlap so that a match of up to
''' Overlap bytes across an edge is found once.
''' </summary>
Public Class AdvancedStreamSearcher

    Private Const BufferLength As Integer = 262144
    Private Const Overlap As Integer = 512
    Private ReadOnly _regex As Regex
    Private ReadOnly _stream As Stream
    ''' <summary>
    ''' Code page 28591 maps each byte to one character, so a match index is a byte offset.
    ''' </summary>
    Private ReadOnly _encoding As Encoding = Encoding.GetEncoding(28591)
    Private _position As Long

    Public Sub New(regex As Regex, stream As Stream)
        If regex Is Nothing Then Throw New ArgumentNullException(NameOf(regex))
        If stream Is Nothing Then Throw New ArgumentNullException(NameOf(stream))
        _regex = regex
        _stream = stream
    End Sub

    ''' <summary>
    ''' The stream offsets of every match found so far, in stream order.
    ''' </summary>
    Public ReadOnly Property Hits As New List(Of Long)

    ''' <summary>
    ''' The index in Hits of the first match found by the last Find.
    ''' </summary>
    Public ReadOnly Property StartIndex As Integer

    ''' <summary>
    ''' Searches the next window. False when the stream holds no more bytes to search.
    ''' </summary>
    Public Function Find() As Boolean
        If _position >= _stream.Length Then Return False
        Dim buffer(BufferLength + Overlap - 1) As Byte
        _stream.Seek(_position, SeekOrigin.Begin)
        Dim read As Integer = 0
        Do While read < buffer.Length
            Dim count As Integer = _stream.Read(buffer, read, buffer.Length - read)
            If count = 0 Then Exit Do
            read += count
        Loop
        If read = 0 Then Return False

        _StartIndex = Hits.Count
        Dim lastHit As Long = If(Hits.Count > 0, Hits(Hits.Count - 1), -1)
        For Each m As Match In _regex.Matches(_encoding.GetString(buffer, 0, read))
            Dim offset As Long = _position + m.Index
            If offset > lastHit Then Hits.Add(offset)
        Next
        _position += BufferLength
        Return True
    End Function
End Class
