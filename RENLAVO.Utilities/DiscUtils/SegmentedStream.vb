Imports System.IO

Namespace DiscUtils

''' <summary>
''' Provides a segmented file stream.
''' </summary>
Public Class SegmentedStream
    Inherits Stream

    ''' <summary>
    ''' Only one segment file is open at a time. m_Stream is that file, miSegmentNumber is its
    ''' index, and mlPosition is the position within the combined stream.
    ''' </summary>
    Private m_Stream As Stream
    Private mlStreamSize As Long = 0
    Private mlPosition As Long = 0
    Private mstrSegmentFilePath As String = String.Empty
    Private marrSegments As List(Of SegmentInfo)
    Private miSegmentNumber As Integer = 0
    Private mblnStreamClosed As Boolean

    ''' <summary>
    ''' Creates a new segmented file stream.
    ''' </summary>
    ''' <param name="segmentFilePath">Specifies the first segment file path.</param>
    Public Sub New(ByVal segmentFilePath As String)
        MyBase.New()

        If String.IsNullOrEmpty(segmentFilePath) Then
            Throw New ArgumentException("The segment file path was not specified.", segmentFilePath)
        End If

        ' Only the first segment has to exist. Later ones are found by numbering in
        ' LoadSegmentDetails.
        If Not System.IO.File.Exists(segmentFilePath) Then
            Throw New IO.IOException("The specified segment file was not found. File: " & segmentFilePath)
        End If

        Me.mstrSegmentFilePath = segmentFilePath
        Me.LoadSegmentDetails()

    End Sub

    ''' <summary>
    ''' Gets a flag indicating whether the stream can be read.
    ''' </summary>
    Public Overrides ReadOnly Property CanRead() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Gets a flag indicating whether the stream type uses seeking.
    ''' </summary>
    Public Overrides ReadOnly Property CanSeek() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Gets a flag indicating whether the stream can be written to.
    ''' </summary>
    Public Overrides ReadOnly Property CanWrite() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Flushes any pending data to the stream.
    ''' </summary>
    Public Overrides Sub Flush()

    End Sub

    ''' <summary>
    ''' Gets the total size of the stream.
    ''' </summary>
    Public Overrides ReadOnly Property Length() As Long
        Get
            Return Me.mlStreamSize
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the current read/write position within this stream.
    ''' </summary>
    Public Overrides Property Position() As Long
        Get
            Return Me.mlPosition
        End Get
        Set(ByVal value As Long)
            Me.Seek(value, SeekOrigin.Begin)
        End Set
    End Property

    ''' <summary>
    ''' Reads a specified number of bytes from the stream.
    ''' </summary>
    ''' <param name="buffer">Specifies the buffer to read the bytes into.</param>
    ''' <param name="offset">Specifies the starting offset within the buffer.</param>
    ''' <param name="count">Specifies the number of bytes to read.</param>
    ''' <returns>The actual number of bytes read.</returns>
    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Dim iIndex As Integer = offset
        Dim iCount As Integer = count
        Dim iRead As Integer
        Dim iTotalRead As Integer = 0

        If buffer Is Nothing Then Throw New ArgumentNullException("buffer", "The buffer parameter is null.")
        If offset + count > buffer.Length Then Throw New ArgumentException()
        If offset < 0 Or count < 0 Then Throw New ArgumentOutOfRangeException()
        If count = 0 Then Return 0
        ' A read at or past the combined length returns 0 without touching the file.
        If Me.mlPosition >= Me.mlStreamSize Then Return 0

        Do While True
            ' A short read is taken as the end of the current segment, so the rest of the request
            ' continues in the next one. In the last segment, the partial count is returned as it
            ' is.
            iRead = Me.m_Stream.Read(buffer, iIndex, iCount)
            iTotalRead += iRead
            iIndex += iRead
            Me.mlPosition += iRead

            'Check if we are in the last segment, or if we have read the entire amount requested.
            If iRead = iCount OrElse Me.miSegmentNumber = Me.marrSegments.Count - 1 Then Exit Do

            ' For example, if 100 bytes are requested and 40 remain in the segment, the next
            ' segment is asked for 60 bytes, written at offset + 40.
            iCount -= iRead
            Me.m_Stream.Dispose()
            Me.m_Stream = Nothing
            Me.miSegmentNumber += 1
            ' The next segment is opened at its start, which continues the combined stream from
            ' the previous segment's end.
            Me.m_Stream = New FileStream(Me.marrSegments(Me.miSegmentNumber).SegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Loop

        Return iTotalRead
    End Function

    ''' <summary>
    ''' Sets the position within the current stream.
    ''' </summary>
    ''' <param name="offset">Specifies the new position based on the origin parameter.</param>
    ''' <param name="origin">Specifies the seek origin.</param>
    ''' <returns>The new position within the current stream.</returns>
    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As System.IO.SeekOrigin) As Long
        Dim lSeekPos As Long
        Dim lRelativeSeek As Long
        Dim lSeek As Long

        Select Case origin
            Case SeekOrigin.Begin
                lSeekPos = offset
            Case SeekOrigin.Current
                lSeekPos = Me.mlPosition + offset
            Case SeekOrigin.End
                lSeekPos = Me.mlStreamSize + offset
        End Select

        If lSeekPos < 0 Then Throw New IO.IOException("An attempt was made to move the position before the beginning of the stream.")

        ' Segment ranges are inclusive. A target past the last segment's end is mapped to the last
        ' segment.
        For iIndex As Integer = 0 To Me.marrSegments.Count - 1

            If (lSeekPos >= Me.marrSegments(iIndex).SegmentStreamStart AndAlso lSeekPos <= Me.marrSegments(iIndex).SegmentStreamEnd) Then
                GoTo ProcessExtent
            ElseIf iIndex = Me.marrSegments.Count - 1 AndAlso lSeekPos > Me.marrSegments(iIndex).SegmentStreamEnd Then
                GoTo ProcessExtent
            End If

            Continue For

ProcessExtent:
            ' The file is only reopened when the target lies in a different segment.
            If iIndex <> Me.miSegmentNumber Then
                Me.m_Stream.Dispose()
                Me.m_Stream = Nothing
                Me.miSegmentNumber = iIndex
                Me.m_Stream = New FileStream(Me.marrSegments(miSegmentNumber).SegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            End If

            ' For example, with segments of 500 bytes, target 1200 falls in segment 2 at relative
            ' offset 200.
            lRelativeSeek = lSeekPos - Me.marrSegments(iIndex).SegmentStreamStart
            lSeek = Me.m_Stream.Seek(lRelativeSeek, SeekOrigin.Begin)
            ' The position is rebuilt from the offset the file seek actually returned.
            Me.mlPosition = Me.marrSegments(Me.miSegmentNumber).SegmentStreamStart + lSeek

            Exit For

        Next

        Return Me.mlPosition
    End Function

    ''' <summary>
    ''' Sets the length of the current stream.
    ''' </summary>
    ''' <param name="value">Specifies the length of the stream.</param>
    Public Overrides Sub SetLength(ByVal value As Long)

    End Sub

    ''' <summary>
    ''' Writes a block of bytes to this stream.
    ''' </summary>
    ''' <param name="buffer">Specifies a buffer containing the data to be written to the stream.</param>
    ''' <param name="offset">Specifies the first position in the buffer to start writing from.</param>
    ''' <param name="count">Specifies the number of bytes to be written to the stream.</param>
    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)

    End Sub

    ''' <summary>
    ''' Numbered files are walked from the first segment until the first missing number. Each
    ''' segment starts at the sum of the earlier lengths. Three 100-byte files give [0,99],
    ''' [100,199], [200,299] and a Length of 300. An empty file gets an end of start − 1, so no
    ''' position matches it.
    ''' </summary>
    Private Sub LoadSegmentDetails()
        Dim iExtentCount As Integer = 0
        Dim strSegmentFilePath As String
        Dim objSegmentSinfoSegment As System.IO.FileInfo

        ' mlPosition serves as the running offset during the scan and is reset to 0 afterwards.
        Me.mlPosition = 0
        Me.miSegmentNumber = 0
        Me.marrSegments = New List(Of SegmentInfo)

        strSegmentFilePath = Me.mstrSegmentFilePath
        Dim strDirectory As String = IO.Path.GetDirectoryName(Me.mstrSegmentFilePath)
        Dim strFileName As String = IO.Path.GetFileNameWithoutExtension(Me.mstrSegmentFilePath)
        Dim strExtension As String = IO.Path.GetExtension(Me.mstrSegmentFilePath)
        Do While True
            objSegmentSinfoSegment = New System.IO.FileInfo(strSegmentFilePath)
            Dim objInfo As New SegmentInfo
            objInfo.SegmentFilePath = strSegmentFilePath
            objInfo.SegmentStreamStart = Me.mlPosition
            objInfo.SegmentStreamEnd = Me.mlPosition + objSegmentSinfoSegment.Length - 1
            Me.marrSegments.Add(objInfo)
            Me.mlPosition = objInfo.SegmentStreamEnd + 1
            Me.mlStreamSize = Me.mlStreamSize + objSegmentSinfoSegment.Length
            iExtentCount += 1
            ' An extension with no numbering rule gets an empty suffix from GetSegmentExt.
            strSegmentFilePath = IO.Path.Combine(strDirectory, strFileName) & "." & GetSegmentExt(iExtentCount, strExtension)
            If System.IO.File.Exists(strSegmentFilePath) = False Then Exit Do
        Loop

        Me.mlPosition = 0
        Me.miSegmentNumber = 0
        ' The first segment is opened only after the scan, so the stream starts at position 0 in
        ' segment 0.
        Me.m_Stream = New IO.FileStream(Me.mstrSegmentFilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Me.mblnStreamClosed = False
    End Sub

    Private Function GetSegmentExt(ByVal iSegmentNumber As Integer, ByVal strFirstSegmentExt As String) As String

        If String.IsNullOrEmpty(strFirstSegmentExt) Then Return String.Empty
        If iSegmentNumber < 0 Then Return String.Empty

        Dim strRet As String = String.Empty
        ' The match is case-sensitive, and any unlisted extension returns an empty string. For
        ' ".001", segment number 1 gives "002"; for ".000", it gives "001".
        Select Case strFirstSegmentExt
            Case ".000"
                strRet = (iSegmentNumber).ToString("000")
            Case ".001"
                strRet = (iSegmentNumber + 1).ToString("000")
            Case ".e00"
                strRet = (iSegmentNumber).ToString("\e00")
            Case ".e01"
                strRet = (iSegmentNumber + 1).ToString("\e00")
            Case ".s00"
                strRet = (iSegmentNumber).ToString("\s00")
            Case ".S01"
                strRet = (iSegmentNumber + 1).ToString("\S00")
        End Select

        Return strRet
    End Function

    ''' <summary>
    ''' The open segment is closed only on an explicit Dispose; the finalizer path leaves m_Stream
    ''' to its own finalizer.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If Me.mblnStreamClosed = False Then
            If disposing Then
                If (Me.m_Stream IsNot Nothing) Then
                    Me.m_Stream.Dispose()
                End If
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Contains information about a disk stream segment.
    ''' </summary>
    Private Structure SegmentInfo

        ''' <summary>
        ''' Gets or sets the file path for the stream segment.
        ''' </summary>
        Public SegmentFilePath As String

        ''' <summary>
        ''' Gets or sets the where the segment starts within the virtual stream.
        ''' </summary>
        Public SegmentStreamStart As Long

        ''' <summary>
        ''' Gets or sets the end point of the segment within the virtual stream.
        ''' </summary>
        Public SegmentStreamEnd As Long

    End Structure

End Class

End Namespace
