' Presents a read-only, forward-only window onto a larger stream, starting at a given position and
' running for a given length. Each read first moves the underlying stream back to the window's own
' cursor if it has moved, so other code may reposition that stream between reads. Read counts are
' clipped at the window end. Seeking, writing, setting length and flushing all throw
' NotSupportedException. ReadAllBytes drains whatever remains of the window into an array.
Imports System.IO

Friend NotInheritable Class SegmentStream
    Inherits Stream

    Private ReadOnly _stream As Stream
    Private ReadOnly _startPosition As Long
    ''' <summary>
    ''' Exclusive end, equal to start + length. For start 100 and length 50 this is 150, and the
    ''' last readable byte is 149.
    ''' </summary>
    Private _endPosition As Long
    ''' <summary>
    ''' Absolute cursor in the underlying stream. Position reports it relative to _startPosition.
    ''' </summary>
    Private _currentPosition As Long

    Private _CanRead As Boolean
    Private _Disposed As Boolean

    Public Sub New(stream As Stream, startPosition As Long, length As Long)
        _startPosition = startPosition
        _currentPosition = startPosition
        _endPosition = startPosition + length

        _stream = stream
        _CanRead = True
        _Disposed = False
    End Sub

    ''' <summary>
    ''' The getter is relative: with start 100 and cursor 130, Position returns 30. Setting Position
    ''' always throws, matching CanSeek being False.
    ''' </summary>
    Public Overrides Property Position As Long
        Get
            CheckDisposed()

            Return _currentPosition - _startPosition
        End Get
        Set
            CheckDisposed()

            Throw New NotSupportedException(StringResources2.GetString(-1982259005))
        End Set
    End Property

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            ' Also becomes False after Dispose, which clears _CanRead.
            If Not _stream.CanRead Then
                Return False
            Else
                Return _CanRead
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Length As Long
        Get
            CheckDisposed()

            Return _endPosition - _startPosition
        End Get
    End Property

    ''' <summary>
    ''' Leaves the underlying stream open. It only marks this wrapper closed, so later members throw
    ''' ObjectDisposedException.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso Not _Disposed Then
            Me._CanRead = False
            Me._Disposed = True
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides Sub Flush()
        CheckDisposed()

        Throw New NotSupportedException(StringResources2.GetString(-1982258966))
    End Sub

    Public Overrides Function Read(buffer As Byte(), offset As Integer, count As Integer) As Integer
        CheckDisposed()
        CheckCanRead()

        ' Seeks only when the underlying position differs from the cursor, so sequential reads
        ' skip the seek. When it does seek, the underlying stream must support seeking.
        If _stream.Position <> _currentPosition Then
            ' Seek the start position
            _stream.Seek(_currentPosition, SeekOrigin.Begin)
        End If

        ' With cursor 140 and end 150, a request for 64 bytes becomes 10. At the end the count
        ' becomes 0 and Read returns 0, which ends the loop in ReadAllBytes.
        If _currentPosition + count > _endPosition Then
            count = CInt(_endPosition - _currentPosition)
        End If

        Dim bytesRead = _stream.Read(buffer, offset, count)
        ' Advances by the bytes actually read, which may be fewer than requested.
        _currentPosition += bytesRead

        Return bytesRead
    End Function

    Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
        CheckDisposed()

        Throw New NotSupportedException(StringResources2.GetString(-1982259194))
    End Function

    Public Overrides Sub SetLength(value As Long)
        CheckDisposed()

        Throw New NotSupportedException(StringResources2.GetString(-1982259118))
    End Sub

    Public Overrides Sub Write(buffer As Byte(), offset As Integer, count As Integer)
        CheckDisposed()

        Throw New NotSupportedException(StringResources2.GetString(-1982258966))
    End Sub

    ''' <summary>
    ''' Copies this stream to a Byte array
    ''' </summary>
    Friend Function ReadAllBytes() As Byte()
        Dim buffer As Byte()
        Dim readBytes As Integer

        ' A 65536-byte scratch buffer, with indices 0 to 65535.
        buffer = New Byte(65535) {}

        ' Reading starts from the current cursor, not the window start, so a partly read window
        ' yields only its remainder.
        Using dest As New MemoryStream()
            readBytes = Read(buffer, 0, buffer.Length)
            While readBytes > 0
                dest.Write(buffer, 0, readBytes)
                readBytes = Read(buffer, 0, buffer.Length)
            End While
            Return dest.ToArray()
        End Using
    End Function

    Private Sub CheckDisposed()
        If _Disposed Then
            Throw New ObjectDisposedException(Me.GetType().Name, StringResources2.GetString(-1982258807))
        End If
    End Sub

    Private Sub CheckCanRead()
        If Not CanRead Then
            Throw New NotSupportedException(StringResources2.GetString(-1982258773))
        End If
    End Sub

End Class
