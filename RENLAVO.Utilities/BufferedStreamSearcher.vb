''' <summary>
''' Copies a whole seekable stream into memory once, then answers byte-sequence searches against
''' that copy without using the stream again. The constructor rewinds the stream and fills the
''' buffer, and IndexOfSequence compares the sequence at each start position in turn.
''' </summary>
Public Class BufferedStreamSearcher

#Region " Declarations "

    Private ReadOnly _buffer As Byte()
    Private ReadOnly _length As Integer

#End Region

#Region " Constructors "

    Public Sub New(ByVal stream As System.IO.Stream)

        If stream Is Nothing Then
            Throw New ArgumentNullException("stream")
        End If

        ' Seek and Length need a seekable stream; the buffer is sized to the full length up front.
        _length = CInt(stream.Length)

        ' Assume the stream is small enough to fully buffer in memory
        ReDim _buffer(_length - 1)

        stream.Seek(0, System.IO.SeekOrigin.Begin)
        Dim offset As Integer = 0
        ' Read may return fewer bytes than requested, so it loops until the buffer is full. A
        ' return of 0 stops early and leaves the rest of the buffer as zero bytes, while _length
        ' keeps the stream's length.
        Do While offset < _length
            Dim bytesRead As Integer = stream.Read(_buffer, offset, _length - offset)
            If bytesRead = 0 Then Exit Do
            offset += bytesRead
        Loop
    End Sub

#End Region

#Region " Public Properties "

    Public ReadOnly Property BufferLength() As Integer
        Get
            Return _length
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Searches for the first index of the specified byte sequence.
    ''' </summary>
    ''' <param name="sequence">The sequence to match.</param>
    ''' <returns>The index if pattern found; otherwise, -1.</returns>
    Public Function IndexOfSequence(ByVal sequence() As Byte) As Integer

        If sequence Is Nothing Then
            Throw New ArgumentNullException("sequence")
        End If

        If sequence.Length = 0 Then
            Throw New ArgumentException("Sequence cannot be empty", "sequence")
        End If

        Dim sequenceLength As Integer = sequence.Length
        Dim ok As Boolean

        ' Only start positions where the whole sequence still fits are tried, so a sequence longer
        ' than the buffer returns -1. In {1, 2, 3, 2, 3}, the sequence {2, 3} is found at 1.
        For outkey As Integer = 0 To (_length - sequenceLength)
            ok = True

            For innerkey As Integer = 0 To (sequenceLength - 1)

                If _buffer(outkey + innerkey) <> sequence(innerkey) Then
                    ok = False
                    Exit For
                End If
            Next

            If ok Then
                Return outkey
            End If
        Next

        Return -1
    End Function

#End Region

End Class
