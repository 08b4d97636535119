' Exposes a range of a parent stream as a read-only stream whose position 0 maps to a fixed start
' offset in the parent. Position, Seek and Length are tracked in the substream's own fields and do
' not move the parent, while CanRead and CanSeek mirror the parent; Flush and Write throw
' NotSupportedException.
Imports System.IO

Partial Public Class SubStream
    Inherits Stream

    Private ReadOnly containingStream As Stream
    ''' <summary>
    ''' Parent offset that appears as position 0 here.
    ''' </summary>
    Private ReadOnly startPosition As Long
    Private _length As Long
    Private _position As Long

    ''' <summary>
    ''' Creates a sub stream that restricts access within the defined range in an existing stream.
    ''' </summary>
    ''' <param name="parent">The existing stream that the substream will read/write to.</param>
    ''' <param name="startPosition">The start position that the substream will appear as position 0.</param>
    ''' <param name="length">The number of bytes that are available for the substream.</param>
    Public Sub New(ByVal parent As Stream, ByVal startPosition As Long, ByVal length As Long)
        If parent Is Nothing Then
            Throw New ArgumentNullException("stream")
        End If

        containingStream = parent
        Me.startPosition = startPosition
        _length = length

        ' Only the end of the range is checked: with a parent of 100 bytes, start 90 and length 20
        ' give 110 and throw, while length 10 is accepted.
        If (Me.startPosition + _length) > containingStream.Length Then
            Throw New ArgumentException("Substream extends beyond the end of the underlying stream")
        End If
    End Sub

    Public Overrides ReadOnly Property CanRead() As Boolean
        Get
            Return containingStream.CanRead
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek() As Boolean
        Get
            Return containingStream.CanSeek
        End Get
    End Property

    ''' <summary>
    ''' False even when the parent is writable, matching Write and Flush, which both throw.
    ''' </summary>
    Public Overrides ReadOnly Property CanWrite() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Length() As Long
        Get
            Return _length
        End Get
    End Property

    Public Overrides Property Position() As Long
        Get
            Return _position
        End Get
        Set(ByVal value As Long)
            ' Only negative values are rejected, so a position at or past Length is stored as
            ' given.
            If value < 0 Then
                Throw New ArgumentOutOfRangeException("value", "Non-negative number required.")
            End If

            _position = value
        End Set
    End Property

    Public Overrides Sub Flush()
        Throw New NotSupportedException("This stream does not support writes.")
    End Sub

    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long
        Dim newOffset As Long = offset

        ' Begin uses the offset as is; with _position 10, Current and offset -4 give 6, and with
        ' _length 50, End and offset -10 give 40.
        Select Case origin
            Case SeekOrigin.Current
                newOffset += _position
            Case SeekOrigin.End
                newOffset += _length
        End Select

        If newOffset < 0 Then
            Throw New ArgumentOutOfRangeException(NameOf(offset), "Attempt to move before the start of the stream not allowed.")
        End If

        _position = newOffset
        Return _position
    End Function

    Public Overrides Sub SetLength(ByVal value As Long)
        ' Checked against the parent's length at the time of the call; shrinking below Position is
        ' allowed, and Position is not adjusted.
        If (startPosition + value) > containingStream.Length Then
            Throw New ArgumentException("Substream extends beyond the end of the underlying stream")
        End If

        _length = value
    End Sub

    Public Overrides Sub Write(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer)
        Throw New NotSupportedException("This stream does not support writes.")
    End Sub

End Class
