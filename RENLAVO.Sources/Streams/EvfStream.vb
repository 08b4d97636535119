Imports System.IO
Imports RENLAVO.Sources.Compression

Namespace Streams

#Region "EVF/LVF Definitions"

    Public Class EvfStream
        Inherits Stream

#Region "EVF Constants"

        ''' <summary>
        ''' The file signature for EVF.
        ''' </summary>
        Public Const FileSignatureEVF As Long = &HFF0A0D09465645L

        ''' <summary>
        ''' The file signature for LVF.
        ''' </summary>
        Public Const FileSignatureLVF As Long = &HFF0A0D0946564CL

#End Region

#Region "Private Member Variables"

        '######################################################################################################################
        ' Member Variables
        '######################################################################################################################

#Region "Variables - Declaration"

        ''' <summary>
        ''' The internal data stream.
        ''' </summary>
        Private _stream As Stream

        ''' <summary>
        ''' List of chunk tables.
        ''' </summary>
        Private _chunkTables As List(Of ChunkTable)

        ''' <summary>
        ''' Discovered first segment file path.
        ''' </summary>
        Private ReadOnly _firstSegmentFilePath As String = String.Empty

#End Region

#Region "Variables - Initialization"

        ''' <summary>
        ''' File path of the current segment file.
        ''' </summary>
        Private _currentFile As String = String.Empty

        ''' <summary>
        ''' Total length of the stream.
        ''' </summary>
        Private _totalLength As Long = 0

        ''' <summary>
        ''' Offset of the current chunk within the stream.
        ''' </summary>
        Private _initialOffset As Long = 0

#End Region

#Region "Variables - Position And Read"

        ''' <summary>
        ''' Offset within chunk.
        ''' </summary>
        Private _currentOffset As Integer = 0

        ''' <summary>
        ''' Current overall stream chunk.
        ''' </summary>
        Private _currentChunk As Integer = 0

        ''' <summary>
        ''' Current chunk table index.
        ''' </summary>
        Private _currentChunkTable As Integer = 0

        ''' <summary>
        ''' Holds current chunk data.
        ''' </summary>
        Private _uncompressed As Byte() = Nothing

        ''' <summary>
        ''' Size of chunk data.
        ''' </summary>
        Private _chunkSize As Integer = 0

        ''' <summary>
        ''' Size of final chunk.
        ''' </summary>
        Private _lastChunkSize As Integer = 0

        ''' <summary>
        ''' Index of the last chunk.
        ''' </summary>
        Private _chunkCount As Integer = 0

#End Region

#Region "Variables - Control"

        ''' <summary>
        ''' Indicates that image is compressed.
        ''' </summary>
        Private _compressed As Boolean = False

        ''' <summary>
        ''' Indicates that partial acquisition.
        ''' </summary>
        Private _partialAcquisition As Boolean = False

        ''' <summary>
        ''' Indicates that the stream has been disposed.
        ''' </summary>
        Private _isDisposed As Boolean

#End Region

#Region "Variables - Settings And Defaults"

        ''' <summary>
        ''' The default ANSI code-page used when reading forensic platform storage strings.
        ''' </summary>
        Private ReadOnly _ansiCodePageDefault As Integer = 1252

#End Region

#Region "Variables - File Definitions"

        ''' <summary>
        ''' Header container.
        ''' </summary>
        Private _header As ContactRecord = Nothing

        ''' <summary>
        ''' Media container.
        ''' </summary>
        Private _media As StreamState = Nothing

        ''' <summary>
        ''' Hash section.
        ''' </summary>
        Private _hash As Byte()

        ''' <summary>
        ''' Digest section.
        ''' </summary>
        Private _digest As Byte()

        ''' <summary>
        ''' Session file notes.
        ''' </summary>
        Private _xDescription As String = String.Empty

        ''' <summary>
        ''' Logical evidence container file index.
        ''' </summary>
        Private _fileIndex As List(Of LvfEntry) = Nothing

#End Region

#End Region

#Region "Public Instantiation"

        ''' <summary>
        ''' Instantiates a new instance. 
        ''' </summary>
        ''' <param name="segmentFilePath">The path for the EWF segment file.</param>
        Public Sub New(ByVal segmentFilePath As String)

            If String.IsNullOrEmpty(segmentFilePath) Then Throw New ArgumentNullException("segmentFilePath")
            If Not File.Exists(segmentFilePath) Then Throw New FileNotFoundException("The segment file could not be found." & "[" & segmentFilePath)

            ' Store passed information.
            _firstSegmentFilePath = segmentFilePath

            ' Configuration.
            _header.WriteEnabledFlag(True)
            _media.WriteActiveFlag(True)

            ' Initialize Stream.
            '-------------------------------------------------------------------------
            InitializeStream()

        End Sub

#End Region

#Region "Forensic Public Properties"

        ''' <summary>
        ''' The unique image acquisition session identifier.
        ''' </summary>
        Public ReadOnly Property ProcessId As String
            Get
                Return _header.Website
            End Get
        End Property

        ''' <summary>
        ''' The identifier of the device (if applicable).
        ''' </summary>
        Public ReadOnly Property DeviceLabel As String
            Get
                Return _header.Notes
            End Get
        End Property

        ''' <summary>
        ''' The serial number of the device (if applicable).
        ''' </summary>
        Public ReadOnly Property SerialNumber As String
            Get
                Return _header.Title
            End Get
        End Property

        ''' <summary>
        ''' The model name of the device (if applicable).
        ''' </summary>
        Public ReadOnly Property Model As String
            Get
                Return _header.Company
            End Get
        End Property

#End Region

#Region "Stream Public Properties"

        ''' <summary>
        ''' Indicates if the stream supports reading.
        ''' </summary>
        ''' <returns>True if the stream supports reading; false otherwise.</returns>
        Public Overrides ReadOnly Property CanRead As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Determines whether the stream supports seeking.
        ''' </summary>
        ''' <value>true if the stream supports seeking; otherwise, false.</value>
        Public Overrides ReadOnly Property CanSeek As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Indicates that writing is not supported.
        ''' </summary>
        ''' <returns>Always false.</returns>
        Public Overrides ReadOnly Property CanWrite As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Does nothing currently.
        ''' </summary>
        Public Overrides Sub Flush()
        End Sub

        ''' <summary>
        ''' The length of the stream.
        ''' </summary>
        Public Overrides ReadOnly Property Length As Long
            Get
                Return _totalLength
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the current position within the stream.
        ''' </summary>
        Public Overrides Property Position As Long
            Get
                ' Return chunk offset plus the offset within the chunk.
                Return (_initialOffset + _currentOffset)
            End Get
            Set(ByVal value As Long)
                ' Seek to the current position.
                Seek(value, System.IO.SeekOrigin.Begin)
            End Set
        End Property

#End Region

#Region "Common Public Properties"

        ''' <summary>
        ''' The evidence case number if any is identified.
        ''' </summary>
        Public ReadOnly Property CaseNumber As String
            Get
                If Not String.IsNullOrEmpty(_header.LastName) Then Return _header.LastName.Trim
                Return String.Empty
            End Get
        End Property


        ''' <summary>
        ''' The size of each chunk.
        ''' </summary>
        Public ReadOnly Property ChunkSize As Long
            Get
                Return _chunkSize
            End Get
        End Property

        ''' <summary>
        ''' The total number of chunks in the linear dataset stream.
        ''' </summary>
        Public ReadOnly Property ChunkCount As Long
            Get
                Return _chunkTables(_chunkTables.Count - 1).EndChunk + 1
            End Get
        End Property

        ''' <summary>
        ''' The name of the examiner if specified.
        ''' </summary>
        Public ReadOnly Property Examiner As String
            Get
                If Not String.IsNullOrEmpty(_header.Phone) Then Return _header.Phone.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The evidence identification number if specified.
        ''' </summary>
        Public ReadOnly Property EvidenceNumber As String
            Get
                If Not String.IsNullOrEmpty(_header.Email) Then Return _header.Email.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' A description/title of the evidence image.
        ''' </summary>
        Public ReadOnly Property UniqueDescription As String
            Get
                If Not String.IsNullOrEmpty(_header.FirstName) Then Return _header.FirstName.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The date the evidence was acquired.
        ''' </summary>
        Public ReadOnly Property DateAcquired As DateTime
            Get
                Return _header.CreatedAt
            End Get
        End Property

        ''' <summary>
        ''' The date the workstation was set to at the time the acquisition was performed.
        ''' </summary>
        Public ReadOnly Property DateSystem As DateTime
            Get
                Return _header.UpdatedAt
            End Get
        End Property

        ''' <summary>
        ''' Acquisition notes if found.
        ''' </summary>
        Public ReadOnly Property Notes As String
            Get
                If Not String.IsNullOrEmpty(_header.Address) Then Return _header.Address.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The version of the acquisition tool/software used to perform the acquisition if available.
        ''' </summary>
        Public ReadOnly Property AcquisitionVersion As String
            Get
                If Not String.IsNullOrEmpty(_header.City) Then Return _header.City.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The name and version of the operating system used to perform the acquisition if available.
        ''' </summary>
        Public ReadOnly Property OSVersion As String
            Get
                If Not String.IsNullOrEmpty(_header.Region) Then Return _header.Region.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The MD5 hash value used to verify the evidence image integrity.
        ''' </summary>
        Public ReadOnly Property MD5Hash As String
            Get
                Return HashHelper.HashBytesToString(_hash)
            End Get
        End Property

        ''' <summary>
        ''' The SHA1 hash value used to verify the evidence image integrity.
        ''' </summary>
        Public ReadOnly Property SHA1Hash As String
            Get
                Return HashHelper.HashBytesToString(_digest)
            End Get
        End Property

        ''' <summary>
        ''' Uses zlib compression.
        ''' </summary>
        ''' <returns>True if compressed; otherwise false.</returns>
        Public ReadOnly Property Compressed As Boolean
            Get
                Return _compressed
            End Get
        End Property

        ''' <summary>
        ''' The number of disk sectors in each chunk.
        ''' </summary>
        Public ReadOnly Property SectorsPerChunk As Integer
            Get
                Return _media.Length
            End Get
        End Property

        ''' <summary>
        ''' The total number of bytes in each disk sector.
        ''' </summary>
        Public ReadOnly Property BytesPerSector As Integer
            Get
                Return _media.Flags
            End Get
        End Property

        ''' <summary>
        ''' Indicates whether the image is of a physical disk.
        ''' </summary>
        Public ReadOnly Property IsPhysicalDisk As Boolean
            Get
                Return _media.IsReady
            End Get
        End Property

        ''' <summary>
        ''' The total number of disk sectors to be read.
        ''' </summary>
        Public ReadOnly Property TotalSectors As Long
            Get
                Return _media.Timestamp
            End Get
        End Property

        ''' <summary>
        ''' The total number of disk chunks to be read.
        ''' </summary>
        Public ReadOnly Property TotalChunks As Integer
            Get
                Return _media.Offset
            End Get
        End Property

        ''' <summary>
        ''' The GUID stored for the image.
        ''' </summary>
        Public ReadOnly Property Guid As String
            Get
                Return HashHelper.GuidBytesToString(_media.Payload)
            End Get
        End Property


        ''' <summary>
        ''' MD5 hash value of the image password.
        ''' </summary>
        Public ReadOnly Property PasswordHash As String
            Get
                Return _header.Country
            End Get
        End Property

        ''' <summary>
        ''' Compression information.
        ''' </summary>
        Public ReadOnly Property Compression As String
            Get
                Return _header.PostalCode
            End Get
        End Property

        ''' <summary>
        ''' Additional image notes.
        ''' </summary>
        Public ReadOnly Property XDescription As String
            Get
                If Not String.IsNullOrEmpty(_xDescription) Then Return _xDescription.Trim
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Indicates whether the image is a partial acquistion. This is only possible when reading smart images.
        ''' </summary>
        Public ReadOnly Property IsPartialAcquisition As Boolean
            Get
                Return _partialAcquisition
            End Get
        End Property

        ''' <summary>
        ''' Indicates whether the image represents logical evidence.
        ''' In this case the stream size cannot be determined directly from the media structures.
        ''' </summary>
        ''' <value>true if the stream contains logical evidence; otherwise, false.</value>
        Public ReadOnly Property IsLogicalEvidence As Boolean
            Get
                ' Is logical evidence.
                If _media.Counter = &HE Then Return True

                ' Is a regular image.
                Return False
            End Get
        End Property

#End Region

#Region "Stream Public Methods"

        ''' <summary>
        ''' Perform buffered read.
        ''' </summary>
        ''' <param name="buffer"> An array of bytes. When this method returns, the buffer contains the specified byte array with the values between offset and (offset + count - 1) replaced by the bytes read from the current source.</param>
        ''' <param name="offset">The zero-based byte offset in buffer at which to begin storing the data read from the current stream.</param>
        ''' <param name="count">The maximum number of bytes to be read from the current stream.</param>
        ''' <returns>The total number of bytes read into the buffer. This can be less than the number of bytes requested if that many bytes are not currently available, or zero (0) if the end of the stream has been reached.</returns>
        Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer

            Dim intBytesLength As Integer
            Dim intBytesRead As Integer
            Dim intBytesNeeded As Integer

            If buffer Is Nothing Then Throw New System.ArgumentNullException()
            If (offset + count) > buffer.Length Then Throw New ArgumentException()
            If offset < 0 Or count < 0 Then Throw New System.ArgumentOutOfRangeException()

            Dim intParameterOffset As Integer = offset
            intBytesNeeded = count
            Dim intTotalBytesRead As Integer = 0
            Dim blnFirstRead As Boolean = True

            Dim intStreamOffset As Integer

            If count = 0 Then Return 0
            If _initialOffset + _currentOffset >= _totalLength Then Return 0

            intStreamOffset = _currentOffset

            Do
                intBytesLength = _uncompressed.Length

                ' Last chunk.
                '-------------------------------------------------------------------------
                Dim intChunkLength As Integer = If(_currentChunk = _chunkCount, _lastChunkSize, _chunkSize)

                ' Take into consideration offset on first pass.
                '-------------------------------------------------------------------------
                If blnFirstRead AndAlso intBytesLength > (intChunkLength - intStreamOffset) Then
                    intBytesLength = (intChunkLength - intStreamOffset)
                End If

                ' Read only til end of request if greater than requested. 
                '-------------------------------------------------------------------------
                If intBytesLength > intBytesNeeded Then intBytesLength = intBytesNeeded

                ' Copy from chunk to caller buffer.
                '-------------------------------------------------------------------------
                Array.Copy(_uncompressed, intStreamOffset, buffer, intParameterOffset, intBytesLength)

                ' Increment bytes read.
                '-------------------------------------------------------------------------
                intTotalBytesRead += intBytesLength

                ' Increment offsets.
                '-------------------------------------------------------------------------
                intParameterOffset += intBytesLength
                If intStreamOffset + intBytesLength < intChunkLength Then

                    ' Advance within the current buffer.
                    '-------------------------------------------------------------------------
                    _currentOffset += intBytesLength

                Else

                    ' We have read the current buffer to its end.
                    '-------------------------------------------------------------------------
                    _initialOffset += intStreamOffset + intBytesLength
                    _currentOffset = 0

                End If

                ' Decrement remaining buffer space.
                '-------------------------------------------------------------------------
                intBytesNeeded -= intBytesLength
                If intBytesNeeded = 0 And _currentOffset > 0 Then Exit Do
                If _currentChunk = _chunkCount Then Exit Do

                If blnFirstRead Then
                    intStreamOffset = 0
                    blnFirstRead = False
                End If

                ' Increment chunk.
                '-------------------------------------------------------------------------
                _currentChunk += 1
                _uncompressed = Nothing
                If _currentChunk < _chunkTables(_currentChunkTable).StartChunk OrElse _currentChunk > _chunkTables(_currentChunkTable).EndChunk Then

                    ' Increment table index.
                    '-------------------------------------------------------------------------
                    _currentChunkTable += 1

                    ' Setup stream to read next file in sequence.
                    '-------------------------------------------------------------------------
                    If _chunkTables(_currentChunkTable - 1).FileName <> _chunkTables(_currentChunkTable).FileName Then

                        ' Setup stream to read next file in sequence.
                        '-------------------------------------------------------------------------
                        _stream.Dispose()
                        _stream = Nothing
                        _stream = New IO.FileStream(_chunkTables(_currentChunkTable).FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read Or IO.FileShare.Write)

                    End If

                End If

                ReadChunk()

            Loop Until intBytesNeeded = 0

            Return intTotalBytesRead

        End Function

        ''' <summary>
        ''' Sets the current position of the stream to the given value.
        ''' </summary>
        ''' <param name="offset">The point relative to origin from which to begin searching.</param>
        ''' <param name="origin">The beginning location.</param>
        ''' <returns>The position of the stream pointer after calling this method.</returns>
        Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long

            Dim longPosition As Long
            Dim intChunk As Integer
            Dim intOffset As Integer
            Dim longResetOffset As Long

            ' Calculate start position based upon passed offset.
            '-------------------------------------------------------------------------
            Select Case origin
                Case System.IO.SeekOrigin.Begin
                    longPosition = offset
                Case System.IO.SeekOrigin.Current
                    longPosition = (_initialOffset + _currentOffset + offset)
                Case System.IO.SeekOrigin.End
                    longPosition = (_totalLength + offset)
            End Select
            If longPosition < 0 Then Throw New System.IO.IOException(ResourceStrings.GetString(-412211656))

            ' Calculate current position in chunks.
            '-------------------------------------------------------------------------
            intChunk = CInt(longPosition \ _chunkSize)
            intOffset = CInt(longPosition Mod _chunkSize)
            If longPosition >= _totalLength Then

                ' Setup to seek to end.
                '-------------------------------------------------------------------------
                intOffset += ((intChunk - _chunkCount) * _chunkSize)
                intChunk = _chunkCount

            End If

            ' Read buffer if we have it cached.
            '-------------------------------------------------------------------------
            If intChunk = _currentChunk Then

                ' Calculate reset offset.
                '-------------------------------------------------------------------------
                longResetOffset = CLng(_currentChunk) * _chunkSize

                ' Reset stream if required.
                '-------------------------------------------------------------------------
                If _initialOffset <> longResetOffset Then

                    ' Reset the stream.
                    '-----------------------------------------------------------------------
                    _initialOffset = longResetOffset
                End If

                ' Reset the current buffer offset
                '-----------------------------------------------------------------------
                _currentOffset = intOffset

                ' Return current position
                '-------------------------------------------------------------------------
                Return _initialOffset + _currentOffset

            End If

            For intTableIndex As Integer = 0 To _chunkTables.Count - 1

                If intChunk >= _chunkTables(intTableIndex).StartChunk AndAlso intChunk <= _chunkTables(intTableIndex).EndChunk Then
                    ' Setup stream to read next file in sequence.
                    '-------------------------------------------------------------------------
                    If intTableIndex <> _currentChunkTable AndAlso _chunkTables(intTableIndex).FileName <> _chunkTables(_currentChunkTable).FileName Then

                        ' Setup stream to read next file in sequence.
                        '-------------------------------------------------------------------------
                        _stream.Dispose()
                        _stream = Nothing
                        _stream = New IO.FileStream(_chunkTables(intTableIndex).FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read Or IO.FileShare.Write)

                    End If

                    _currentChunkTable = intTableIndex
                    _currentChunk = intChunk
                    ReadChunk()
                    _initialOffset = CLng(_currentChunk) * _chunkSize
                    _currentOffset = intOffset
                    Exit For
                End If
            Next

            Return _initialOffset + _currentOffset

        End Function

        ''' <summary>
        ''' Sets the length of the stream.
        ''' </summary>
        ''' <param name="value">The desired length of the current stream.</param>
        Public Overrides Sub SetLength(ByVal value As Long)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Stream write function.
        ''' </summary>
        ''' <param name="buffer">An array of bytes. This method copies count bytes from buffer to the current stream.</param>
        ''' <param name="offset">The zero-based byte offset in buffer at which to begin copying bytes to the current stream.</param>
        ''' <param name="count">The number of bytes to be written to the current stream.</param>
        Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            Throw New NotImplementedException()
        End Sub

#End Region

#Region "Forensic Format Methods"

        ''' <summary>
        ''' Reads a specific chunk in to the current position.
        ''' </summary>
        ''' <param name="chunkNumber">The number of the chunk to read.</param>
        ''' <returns>The chunk data.</returns>
        Public Function ReadChunk(ByVal chunkNumber As Integer) As Byte()

            Dim chunkLength As Integer

            If chunkNumber = _currentChunk Then

                ' Only one chunk read so just use the first.
                '-------------------------------------------------------------------------
                chunkLength = If(_currentChunk = _chunkCount, _lastChunkSize, _chunkSize)
                _initialOffset = CLng(_currentChunk) * _chunkSize
                _currentOffset = chunkLength
                Return _uncompressed
            End If

            For intTableIndex As Integer = 0 To _chunkTables.Count - 1
                If chunkNumber >= _chunkTables(intTableIndex).StartChunk AndAlso chunkNumber <= _chunkTables(intTableIndex).EndChunk Then

                    ' Setup stream to read next file in sequence.
                    '-------------------------------------------------------------------------
                    If intTableIndex <> _currentChunkTable AndAlso _chunkTables(intTableIndex).FileName <> _chunkTables(_currentChunkTable).FileName Then

                        ' Setup stream to read next file in sequence.
                        '-------------------------------------------------------------------------
                        _stream.Dispose()
                        _stream = Nothing
                        _stream = New IO.FileStream(_chunkTables(intTableIndex).FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read Or IO.FileShare.Write)

                    End If

                    ' Set required variables and read chunk.
                    '-------------------------------------------------------------------------
                    _currentChunkTable = intTableIndex
                    _currentChunk = chunkNumber
                    ReadChunk()

                    ' Update position based upon chunk contents.
                    '-------------------------------------------------------------------------
                    chunkLength = If(_currentChunk = _chunkCount, _lastChunkSize, _chunkSize)
                    _initialOffset = CLng(_currentChunk) * _chunkSize
                    _currentOffset = chunkLength

                    Exit For
                End If
            Next

            Return _uncompressed

        End Function

        ''' <summary>
        ''' Retrieves the indexes of all Ltree file entries containing the given offset.
        ''' </summary>
        ''' <param name="offset">The offset location in the stream.</param>
        ''' <returns>A list of ltree file index entries.</returns>
        Public Function GetLVFFileIndex(ByVal offset As Long) As List(Of Integer)

            ' Return if the Ltree file index is empty or null.
            '-------------------------------------------------------------------------
            If _fileIndex Is Nothing OrElse _fileIndex.Count = 0 Then Return Nothing

            Dim indexes As New List(Of Integer)

            For i As Integer = 0 To _fileIndex.Count - 1

                Dim obj = _fileIndex(i)
                If obj.Index = 0 Then Continue For

                If offset >= obj.OffsetInTotalImage AndAlso offset < (obj.OffsetInTotalImage + obj.Size) Then
                    indexes.Add(i)
                ElseIf obj.Flags.HasValue Then

                    ' Data fork entries are matched against their fork offset.
                    '-------------------------------------------------------------------------
                    If (obj.Flags And 67108864UL).Value <> 0UL Then
                        If offset >= obj.DataForkOffsetInFile AndAlso offset < obj.DataForkOffsetInFile + obj.DataForkSize Then indexes.Add(i)
                    End If
                End If

            Next

            Return If(indexes.Count > 0, indexes, Nothing)

        End Function

        ''' <summary>
        ''' Retrieves the path of an Ltree file entry.
        ''' </summary>
        ''' <returns>The path of the entry.</returns>
        Public Function GetLVFFilePath(ByVal index As Integer) As String

            ' Return if the Ltree file index is empty or null.
            ' These are stored with zero as root.
            '-------------------------------------------------------------------------
            If _fileIndex Is Nothing OrElse _fileIndex.Count = 0 Then Return Nothing

            If index < 0 OrElse index > _fileIndex.Count - 1 Then Return String.Empty

            Dim obj = _fileIndex(index)

            Dim paths As New List(Of String)
            paths.Add(obj.Name)

            Do While obj.Parent.HasValue
                obj = _fileIndex(obj.Parent.Value)
                paths.Add(obj.Name)
            Loop

            ' Set the path.
            '-------------------------------------------------------------------------
            paths.Reverse()
            Return IO.Path.Combine(paths.ToArray)

        End Function

        ''' <summary>
        ''' Retrieves the offset relative to the start of an Ltree file entry.
        ''' </summary>
        ''' <returns>The relative offset, or -1 if the entry is not found.</returns>
        Public Function GetLVFFileOffset(ByVal index As Integer, ByVal offset As Long) As Long

            ' Return if the Ltree file index is empty or null.
            ' These are stored with zero as root.
            '-------------------------------------------------------------------------
            If _fileIndex Is Nothing OrElse _fileIndex.Count = 0 Then Return -1

            If index < 0 OrElse index > _fileIndex.Count - 1 Then Return -1

            Dim obj = _fileIndex(index)

            ' Set the offset.
            '-------------------------------------------------------------------------
            If obj.DataForkOffsetInFile.HasValue Then Return offset - _fileIndex(index).DataForkOffsetInFile.Value

            Return offset - _fileIndex(index).OffsetInTotalImage
        End Function

        ''' <summary>
        ''' Determines whether the LVF object has been deleted.
        ''' </summary>
        ''' <param name="index">The index of the LVF object.</param>
        ''' <returns>True if the object has been deleted; false otherwise.</returns>
        Public Function IsLVFFileDeleted(ByVal index As Integer) As Boolean

            ' Return if the Ltree file index is empty or null.
            ' These are stored with zero as root.
            '-------------------------------------------------------------------------
            If _fileIndex Is Nothing OrElse _fileIndex.Count = 0 Then Return False

            If index < 0 OrElse index > _fileIndex.Count - 1 Then
                Return False
            Else
                Return _fileIndex(index).Flags.HasValue AndAlso (_fileIndex(index).Flags And 128UL).Value <> 0UL
            End If

        End Function

#End Region

#Region "EVF Section Types"

        ''' <summary>
        ''' Determines the section type from its name.
        ''' </summary>
        ''' <param name="sectionName">The name of the section.</param>
        ''' <returns>The section type, or Unknown if the name is not recognised.</returns>
        Public Shared Function GetEvfSectionType(ByVal sectionName As String) As EvfSectionType

            Select Case sectionName.ToLowerInvariant
                Case ResourceStrings.GetString(-412211572)
                    Return EvfSectionType.Header
                Case ResourceStrings.GetString(-412212877)
                    Return EvfSectionType.Header2
                Case ResourceStrings.GetString(-412212895)
                    Return EvfSectionType.Volume
                Case ResourceStrings.GetString(-412212908)
                    Return EvfSectionType.Disk
                Case ResourceStrings.GetString(-412212903)
                    Return EvfSectionType.Sectors
                Case ResourceStrings.GetString(-412212913)
                    Return EvfSectionType.Table
                Case ResourceStrings.GetString(-412212941)
                    Return EvfSectionType.Table2
                Case ResourceStrings.GetString(-412212954)
                    Return EvfSectionType.Next
                Case ResourceStrings.GetString(-412212949)
                    Return EvfSectionType.Hash
                Case ResourceStrings.GetString(-412212964)
                    Return EvfSectionType.Digest
                Case ResourceStrings.GetString(-412212989)
                    Return EvfSectionType.XDescription
                Case ResourceStrings.GetString(-412212737)
                    Return EvfSectionType.XHash
                Case ResourceStrings.GetString(-412212766)
                    Return EvfSectionType.Done
                Case ResourceStrings.GetString(-412212777)
                    Return EvfSectionType.Ltree
                Case ResourceStrings.GetString(-412212773)
                    Return EvfSectionType.Data
                Case ResourceStrings.GetString(-412212788)
                    Return EvfSectionType.Ltypes
                Case ResourceStrings.GetString(-412212813)
                    Return EvfSectionType.Map
                Case ResourceStrings.GetString(-412212827)
                    Return EvfSectionType.Incomplete
                Case Else
                    Return EvfSectionType.Unknown
            End Select

        End Function

#End Region

#Region "Private Initialization Methods"

        ''' <summary>
        ''' Initializes the stream.
        ''' </summary>
        Private Sub InitializeStream()

            Dim binSegmentReader As BinaryReader
            Dim sctHeaderInfo As EvfSection = Nothing
            Dim vntOffsetInfo As ChunkTable = Nothing
            Dim longNextOffset, longOffset, longNextFooter As Long
            Dim blnHasHeader2, blnLookForSectors As Boolean
            Dim blnHasTable As Boolean
            Dim enumImageType As ImageType = ImageType.Unknown
            Dim enumSectionType As EvfSectionType
            Dim intSegmentNumber As Integer
            Dim strPath, strFileName, strEvfExt As String
            Dim llnStartOffset As Long
            Dim intTableCount As Integer

            blnHasHeader2 = False
            blnHasTable = False

            ' Keep track of segment information.
            '-------------------------------------------------------------------------
            _currentFile = _firstSegmentFilePath
            strFileName = IO.Path.GetFileNameWithoutExtension(_currentFile)
            strPath = IO.Path.GetDirectoryName(_currentFile)
            strEvfExt = IO.Path.GetExtension(_currentFile).ToLowerInvariant

            ' Select the image type.
            '-------------------------------------------------------------------------
            Select Case strEvfExt
                Case ".e01"
                    enumImageType = ImageType.E01
                Case ".s01"
                    enumImageType = ImageType.Smart
                Case ".l01"
                    enumImageType = ImageType.L01
            End Select

            ' Set necessary variables.
            '-------------------------------------------------------------------------
            intSegmentNumber = 0
            longOffset = 0L
            blnLookForSectors = False
            _chunkTables = New List(Of ChunkTable)

            If (True) Then

                blnLookForSectors = False

                ' Find the segment file and check if exists.
                '-------------------------------------------------------------------------
                binSegmentReader = New BinaryReader(New IO.FileStream(_currentFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
                Try
                enumSectionType = EvfSectionType.Unknown
                Do

                    ' Get the section type.
                    '-------------------------------------------------------------------------
                    longOffset = binSegmentReader.BaseStream.Position

                    If longOffset = 0 Then

                        ' Read first Section Descriptor (file header).
                        '-------------------------------------------------------------
                        intSegmentNumber = ReadHeader(binSegmentReader)

                    Else
                        If longOffset = sctHeaderInfo.NextOffset Then
                            ' Do nothing... just a check for the last 'next' section.
                        Else
                            ' Some evfs don't have a 'next' as last section...
                            ' We set the reader at the right position.
                            binSegmentReader.BaseStream.Seek(sctHeaderInfo.NextOffset, IO.SeekOrigin.Begin)
                        End If
                    End If

                    ' Reset the current offset.
                    '-------------------------------------------------------------------------
                    longOffset = binSegmentReader.BaseStream.Position
                    sctHeaderInfo = ReadSectionDescriptor(binSegmentReader)
                    enumSectionType = GetEvfSectionType(sctHeaderInfo.Name)

                    Select Case enumSectionType

                        Case EvfSectionType.Header2

                            ' This is a better way to read the header section if present.
                            ' It simplifies extract string values and supports some extra fields.
                            '-------------------------------------------------------------------------
                            blnHasHeader2 = True
                            If _header.ReadEnabledFlag() Then _header = ReadHeader2(binSegmentReader, sctHeaderInfo.Length)

                        Case EvfSectionType.Header

                            ' Parse and read headers to be utilized.
                            '-------------------------------------------------------------------------
                            If _header.ReadEnabledFlag() AndAlso Not blnHasHeader2 Then _header = ReadHeader(binSegmentReader, sctHeaderInfo.Length)

                        Case EvfSectionType.Volume
                            If _media.ReadActiveFlag() Then _media = ReadMediaInfo(binSegmentReader, enumSectionType)

                        Case EvfSectionType.Disk
                            If _media.ReadActiveFlag() Then _media = ReadMediaInfo(binSegmentReader, enumSectionType)

                        Case EvfSectionType.Sectors
                            blnLookForSectors = True

                        Case EvfSectionType.XDescription
                            _xDescription = ReadVferString(binSegmentReader, CInt(sctHeaderInfo.Length - 76))

                        Case EvfSectionType.Table, EvfSectionType.Table2

                            ' Parse and read table and offset information.
                            '-------------------------------------------------------------------------
                            If enumSectionType = EvfSectionType.Table2 AndAlso blnHasTable Then
                                ' Short circuit.
                            Else

                                blnHasTable = True

                                ' Read the table type.
                                '-------------------------------------------------------------
                                Dim objTableHeader As TableHeader = ReadTableHeader(binSegmentReader)

                                ' Initialize new chunk table to store the data.
                                '-------------------------------------------------------------
                                vntOffsetInfo = Nothing
                                vntOffsetInfo.StartOffset = longOffset + 100
                                vntOffsetInfo.FileName = _currentFile
                                vntOffsetInfo.BaseOffset = objTableHeader.BaseOffset

                                If blnLookForSectors Then
                                    vntOffsetInfo.EndOffset = longOffset
                                Else
                                    vntOffsetInfo.EndOffset = longOffset + sctHeaderInfo.Length
                                End If

                                intTableCount = _chunkTables.Count
                                If intTableCount = 0 Then
                                    vntOffsetInfo.StartChunk = 0
                                    vntOffsetInfo.EndChunk = objTableHeader.NumberOfOffsets - 1
                                Else
                                    vntOffsetInfo.StartChunk = _chunkTables(_chunkTables.Count - 1).EndChunk + 1
                                    vntOffsetInfo.EndChunk = _chunkTables(_chunkTables.Count - 1).EndChunk + objTableHeader.NumberOfOffsets
                                End If

                                _chunkTables.Add(vntOffsetInfo)

                            End If

                        Case EvfSectionType.Next

                            ' Open the next file in the sequence.
                            '-------------------------------------------------------------------------
                            binSegmentReader.Close()

                            ' Increment the segment number.
                            '-------------------------------------------------------------------------
                            _currentFile = IO.Path.Combine(strPath, strFileName & ExtensionHelper.GetFileExtension(intSegmentNumber + 1, enumImageType))

                            Try
                                binSegmentReader = New BinaryReader(New IO.FileStream(_currentFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
                            Catch ex As IO.FileNotFoundException
                                Throw New IO.FileNotFoundException(ex.Message)
                            End Try

                            ' Set the next offset.
                            '-------------------------------------------------------------------------
                            sctHeaderInfo.NextOffset = 0

                        Case EvfSectionType.Hash
                            _hash = ReadHash(binSegmentReader)

                        Case EvfSectionType.Digest
                            _digest = ReadDigest(binSegmentReader)

                        Case EvfSectionType.XHash
                            ReadXhash(binSegmentReader)

                        Case EvfSectionType.Ltree
                            _fileIndex = ReadLtreeSection(binSegmentReader, sctHeaderInfo.Length)

                            ' Link the file index entries.
                            '-------------------------------------------------------------------------
                            ConfigureFileObjectTree()
                            ConfigureFileObjectLinks()

                    End Select
                Loop Until enumSectionType = EvfSectionType.Done OrElse enumSectionType = EvfSectionType.Incomplete
                Finally
                    binSegmentReader.Close()
                End Try

            End If

            If _header.PostalCode = "fast" OrElse _header.PostalCode = "best" Then
                _compressed = True
            Else
                _compressed = False
            End If

            If _media.Counter = &HE Then

                ' Set chunk size.
                '-------------------------------------------------------------------------
                _chunkSize = _media.Length * _media.Flags

                ' Determine to see if there is a last chunk. Find if last offset table is a footer.
                '-------------------------------------------------------------------------
                longNextFooter = ((_chunkTables(_chunkTables.Count - 1).EndChunk - _chunkTables(_chunkTables.Count - 1).StartChunk) * 4) + _chunkTables(_chunkTables.Count - 1).StartOffset
                Using binOffsetReader As New BinaryReader(New IO.FileStream(_chunkTables(_chunkTables.Count - 1).FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
                    binOffsetReader.BaseStream.Seek(longNextFooter, IO.SeekOrigin.Begin)
                    longNextOffset = binOffsetReader.ReadInt32()
                    binOffsetReader.Close()
                End Using

                ' Check to see if it has an end checksum... If so the previous offset is end sector.
                '-------------------------------------------------------------------------
                If (longNextOffset >> 31) = 0 Then

                    ' Set the start position of the next footer.
                    '-------------------------------------------------------------------------
                    llnStartOffset = longNextOffset + _chunkTables(_chunkTables.Count - 1).BaseOffset


                    ' Deduct the last sector start position from the next footer and deduct the checksum
                    '-------------------------------------------------------------------------
                    _lastChunkSize = CInt(_chunkTables(_chunkTables.Count - 1).EndOffset - llnStartOffset - 4)

                Else
                    ' Last sector is full.
                    '-------------------------------------------------------------------------
                    _lastChunkSize = _chunkSize

                End If

                ' Declare the number of chunks.
                '-------------------------------------------------------------------------
                _chunkCount = _chunkTables(_chunkTables.Count - 1).EndChunk

                ' Calculate the total length.
                '-------------------------------------------------------------------------
                _totalLength = (CLng(_chunkCount) * _chunkSize) + _lastChunkSize

            Else

                If _chunkTables.Count > 0 AndAlso (_chunkTables(_chunkTables.Count - 1).EndChunk + 1) <> _media.Offset Then

                    ' A partial acquisition is in progress...
                    '-------------------------------------------------------------------------
                    _partialAcquisition = True

                    ' We need to calculate the total length...
                    '-------------------------------------------------------------------------
                    ' Set chunk size.
                    '-------------------------------------------------------------------------
                    _chunkSize = _media.Length * _media.Flags

                    ' Last chunk is full.
                    '-------------------------------------------------------------------------
                    _lastChunkSize = _chunkSize

                    ' Declare the number of chunks.
                    '-------------------------------------------------------------------------
                    _chunkCount = _chunkTables(_chunkTables.Count - 1).EndChunk

                    ' Calculate the total length.
                    '-------------------------------------------------------------------------
                    _totalLength = ((CLng(_chunkCount) + 1) * _chunkSize)

                Else
                    ' Set chunk size.
                    '-------------------------------------------------------------------------
                    _totalLength = _media.Timestamp * _media.Flags

                    _chunkSize = _media.Length * _media.Flags

                    _lastChunkSize = CInt((_media.Timestamp Mod _media.Length) * _media.Flags)

                    If _lastChunkSize = 0 Then _lastChunkSize = _chunkSize

                    ' Set the total number of chunks.
                    '-------------------------------------------------------------------------
                    _chunkCount = _media.Offset - 1
                End If

            End If

            ' Open the first segment file.
            '-------------------------------------------------------------------------
            _stream = New IO.FileStream(_firstSegmentFilePath, System.IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read Or IO.FileShare.Write)

            ' Set defaults.
            '-------------------------------------------------------------------------
            _currentChunk = 0
            _currentOffset = 0
            _currentChunkTable = 0
            _initialOffset = 0

            ' Read first chunk.
            '-------------------------------------------------------------------------
            ReadChunk()

            ' Mark the stream as open.
            '-------------------------------------------------------------------------
            _isDisposed = False

        End Sub

#End Region

#Region "Private Static MetaData Parsing Methods"

        ''' <summary>
        ''' Parse and validate the file header.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <returns>UInt16 value as segment number.</returns>
        Private Function ReadHeader(ByVal segmentReader As BinaryReader) As UInt16

            ' Check signature and verify that it is a E01 segment FileName.
            '------------------------------------------------------------------------------------------
            Dim segmentSignature As Long = segmentReader.ReadInt64()

            If Not segmentSignature = FileSignatureEVF AndAlso Not segmentSignature = FileSignatureLVF Then
                Throw New System.IO.InvalidDataException(String.Format("File signature could not be verified in first segment file [{0}].", _currentFile))
            End If

            ' 1 int8 value.
            '------------------------------------------------------------------------------------------
            segmentReader.ReadByte()

            ' 1 int16 value, The segment number of the file (starts with 1).
            '------------------------------------------------------------------------------------------
            Dim segmentNumber As UInt16 = segmentReader.ReadUInt16()

            ' 1 int16 value, Trailing bytes - Should be zero.
            '------------------------------------------------------------------------------------------
            segmentReader.ReadUInt16()

            Return segmentNumber

        End Function

        ''' <summary>
        ''' Reads a section data descriptor.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <returns>The section descriptor.</returns>
        Private Function ReadSectionDescriptor(ByVal segmentReader As BinaryReader) As EvfSection

            Dim result As New EvfSection

            ' IX + 0x00, 16 bytes, Type String.
            '------------------------------------------------------------------------------------------
            Dim typeString As String = New String(segmentReader.ReadChars(16))

            ' If the typeString value is empty, possibly it's structure has been incorrectly written with the hashes.
            '------------------------------------------------------------------------------------------
            If Not String.IsNullOrEmpty(typeString) Then

                ' Trim the string of additional spaces.
                '------------------------------------------------------------------------------------------
                result.Name = typeString.TrimEnd(Convert.ToChar(0)).ToLowerInvariant
            End If

            ' IX + 0x10, 8 bytes, Offset to the next section from the beginning of the file (next offset header/footer).
            '------------------------------------------------------------------------------------------
            result.NextOffset = segmentReader.ReadInt64()

            ' IX + 0x18, 8 bytes.
            '------------------------------------------------------------------------------------------
            result.Length = segmentReader.ReadInt64()

            ' Skip the remaining 44 bytes of the descriptor.
            '------------------------------------------------------------------------------------------
            segmentReader.BaseStream.Seek(44, IO.SeekOrigin.Current)

            Return result

        End Function

        ''' <summary>
        ''' Parse and validate the table header.
        ''' </summary>
        '''<param name="segmentReader">Segment stream to be read.</param>
        ''' <returns>The number of offsets and the base offset of the table.</returns>
        Private Function ReadTableHeader(ByVal segmentReader As BinaryReader) As TableHeader
            Dim result As New TableHeader

            ' IX + 0x00, 4 bytes, Number of offset values in the section. Range must be validated.
            '------------------------------------------------------------------------------------------
            result.NumberOfOffsets = segmentReader.ReadInt32()

            ' IX + 0x04, 4 bytes, Padding? could also be the overflow from number of offset values. Always zero.
            '------------------------------------------------------------------------------------------
            segmentReader.BaseStream.Seek(4, IO.SeekOrigin.Current)

            ' IX + 0x08, 8 bytes, Base offset of the Table. 
            '------------------------------------------------------------------------------------------
            result.BaseOffset = segmentReader.ReadInt64()

            Return result

        End Function

        ''' <summary>
        ''' Parses the data from the media header.
        ''' </summary>
        '''<param name="segmentReader">Segment stream to be read.</param>
        ''' <param name="sectionType">The type of the section being read.</param>
        Private Function ReadMediaInfo(ByVal segmentReader As BinaryReader, ByVal sectionType As EvfSectionType) As StreamState

            Dim result As New StreamState
            result.WriteActiveFlag(False)

            ' IX + 0x00, 4 bytes, The type of media present.
            '------------------------------------------------------------------------------------------
            result.Counter = segmentReader.ReadInt32()

            ' IX + 0x04, 4 bytes, Total number of chunks in the evidence item. Match with the number of values in the offset/table section.
            '------------------------------------------------------------------------------------------
            result.Offset = segmentReader.ReadInt32()

            ' IX + 0x08, 4 bytes, The number of disk sectors in each chunk of data.
            '------------------------------------------------------------------------------------------
            result.Length = segmentReader.ReadInt32()

            ' IX + 0x0C, 4 bytes, The number of bytes in each disk sector.
            '------------------------------------------------------------------------------------------
            result.Flags = segmentReader.ReadInt32()

            ' IX + 0x10, 8 bytes, Total number of sectors.
            '------------------------------------------------------------------------------------------
            result.Timestamp = segmentReader.ReadInt64()

            ' IX + 0x18, 4 bytes, CHS Cylinders reading geometry. Minor usage. Zero unless physical dd.
            '------------------------------------------------------------------------------------------
            result.Version = segmentReader.ReadInt32()

            ' IX + 0x1c, 4 bytes, CHS Heads reading geometry. Minor usage. Zero unless physical dd.
            '------------------------------------------------------------------------------------------
            result.Mode = segmentReader.ReadInt32()

            ' IX + 0x20, 4 bytes, CHS Sectors reading geometry. Minor usage. Zero unless physical dd.
            '------------------------------------------------------------------------------------------
            result.Priority = segmentReader.ReadInt32()

            ' IX + 0x24, 4 bytes, Media flags.
            '------------------------------------------------------------------------------------------
            result.Index = segmentReader.ReadInt32()

            ' IX + 0x28, 12 bytes, skipped.
            '------------------------------------------------------------------------------------------
            segmentReader.BaseStream.Seek(12, IO.SeekOrigin.Current)

            ' IX + 0x34, 4 bytes, Total number of sectors with errors. Zero unless physical dd of a physical drive containing errors. 
            '------------------------------------------------------------------------------------------
            result.Status = segmentReader.ReadInt32()

            ' IX + 0x38, 4 bytes, Format type.
            '------------------------------------------------------------------------------------------
            result.Code = segmentReader.ReadInt32()

            ' IX + 0x3C, 4 bytes.
            '------------------------------------------------------------------------------------------
            segmentReader.BaseStream.Seek(4, IO.SeekOrigin.Current)

            ' IX + 0x40, 16 bytes, GUID of the acquisition media.
            '------------------------------------------------------------------------------------------
            result.Payload = segmentReader.ReadBytes(16)

            ' Set physical disk indicator accordingly.
            '------------------------------------------------------------------------------------------
            If sectionType = EvfSectionType.Volume Then
                result.IsReady = False
            Else
                result.IsReady = True
            End If

            Return result

        End Function

        ''' <summary>
        ''' Parses and reads all supported data stored in the header object.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <param name="sectionLength">The total length of the section.</param>
        Private Function ReadHeader(ByVal segmentReader As BinaryReader, ByVal sectionLength As Int64) As ContactRecord

            Dim result As New ContactRecord
            result.WriteEnabledFlag(True)

            ' Get the raw header data.
            '------------------------------------------------------------------------------------------
            Dim headerData As Byte() = ZLib.Decompress(ReadSectionBytes(segmentReader, sectionLength - 76), 10240)

            ' Get the id/identifier value and values object from the file objects decompressed.
            '------------------------------------------------------------------------------------------
            Dim headerObjects As New EvfStreamUtils.FileObjectList
            Try
                headerObjects = EvfStreamUtils.ReadFileObjectBasedStorage(headerData, False, False, _ansiCodePageDefault)
            Catch
            End Try

            If headerObjects.IsEmpty Then Return result
            If headerObjects.FileObjects.Count = 0 Then Return result
            If headerObjects.FileObjects(0).RecordFileObjects.Count = 0 Then Return result
            If headerObjects.FileObjects(0).RecordFileObjects(0).Values.Count = 0 Then Return result

            ' Now read the metadata.
            '------------------------------------------------------------------------------------------
            result.WriteEnabledFlag(False)

            For i As Integer = 0 To headerObjects.FileObjects(0).RecordFileObjects(0).Values.Count - 1
                Dim fieldName As String = headerObjects.FileObjects(0).Fields(i)

                Select Case fieldName
                    Case ResourceStrings.GetString(-412213140)
                        result.FirstName = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213164)
                        result.LastName = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412211519)
                        result.Email = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213156)
                        result.Phone = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213180)
                        result.Address = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213172)
                        result.City = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213193)
                        result.Region = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213186)
                        Dim entry As String = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)

                        If Not String.IsNullOrEmpty(entry) Then
                            If entry.Contains("-") Then
                                result.CreatedAt = ParseEwfDate(entry)
                            Else
                                Dim tmp As Int64
                                Int64.TryParse(headerObjects.FileObjects(0).RecordFileObjects(0).Values(i), tmp)
                                If tmp > 0 Then
                                    ' Set the acquisition date.
                                    '--------------------------------------------------------------------------------------
                                    result.CreatedAt = UnixTimeConverter.FromUnixSeconds(tmp)
                                End If
                            End If
                        End If
                    Case ResourceStrings.GetString(-412213210)
                        Dim entry As String = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)

                        If Not String.IsNullOrEmpty(entry) Then
                            If entry.Contains("-") Then
                                result.UpdatedAt = ParseEwfDate(entry)
                            Else
                                Dim tmp As Int64
                                Int64.TryParse(headerObjects.FileObjects(0).RecordFileObjects(0).Values(i), tmp)
                                If tmp > 0 Then
                                    ' Set the system date.
                                    '--------------------------------------------------------------------------------------
                                    result.UpdatedAt = UnixTimeConverter.FromUnixSeconds(tmp)
                                End If
                            End If
                        End If
                    Case ResourceStrings.GetString(-412213202)
                        result.PostalCode = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412211511)
                        result.Country = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                End Select
            Next

            Return result

        End Function

        ''' <summary>
        ''' Parses and reads all supported data stored in the header2 object.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <param name="sectionLength">The total length of the section.</param>
        Private Function ReadHeader2(ByVal segmentReader As BinaryReader, ByVal sectionLength As Int64) As ContactRecord

            Dim result As New ContactRecord
            result.WriteEnabledFlag(True)

            ' Get the raw header data.
            '------------------------------------------------------------------------------------------
            Dim headerData As Byte() = ZLib.Decompress(ReadSectionBytes(segmentReader, sectionLength - 76), 10240)

            ' Get the id/identifier value and values object from the file objects decompressed.
            '------------------------------------------------------------------------------------------
            Dim headerObjects As New EvfStreamUtils.FileObjectList
            Try
                headerObjects = EvfStreamUtils.ReadFileObjectBasedStorage(headerData, True, True, 1252)
            Catch
            End Try

            If headerObjects.IsEmpty Then Return result
            If headerObjects.FileObjects.Count = 0 Then Return result
            If headerObjects.FileObjects(0).RecordFileObjects.Count = 0 Then Return result
            If headerObjects.FileObjects(0).RecordFileObjects(0).Values.Count = 0 Then Return result

            ' Now read the additional metadata.
            '------------------------------------------------------------------------------------------
            result.WriteEnabledFlag(False)

            For i As Integer = 0 To headerObjects.FileObjects(0).RecordFileObjects(0).Values.Count - 1
                Dim fieldName As String = headerObjects.FileObjects(0).Fields(i)

                ' Read the extra fields if available.
                '------------------------------------------------------------------------------------------
                Select Case fieldName
                    Case ResourceStrings.GetString(-412213140)
                        result.FirstName = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213164)
                        result.LastName = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412211519)
                        result.Email = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213156)
                        result.Phone = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213180)
                        result.Address = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213218)
                        result.Company = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213247)
                        result.Title = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213240)
                        result.Notes = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213172)
                        result.City = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213193)
                        result.Region = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213186)
                        Dim tmp As Int64
                        Int64.TryParse(headerObjects.FileObjects(0).RecordFileObjects(0).Values(i), tmp)
                        If tmp > 0 Then
                            ' Set the acquisition date.
                            '--------------------------------------------------------------------------------------
                            result.CreatedAt = UnixTimeConverter.FromUnixSeconds(tmp)
                        End If
                    Case ResourceStrings.GetString(-412213210)
                        Dim tmp As Int64
                        Int64.TryParse(headerObjects.FileObjects(0).RecordFileObjects(0).Values(i), tmp)
                        If tmp > 0 Then
                            ' Set the system date.
                            '--------------------------------------------------------------------------------------
                            result.UpdatedAt = UnixTimeConverter.FromUnixSeconds(tmp)
                        End If
                    Case ResourceStrings.GetString(-412211511)
                        result.Country = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213008)
                        result.Website = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412212998)
                        result.Reference = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213011)
                        result.Tag = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case ResourceStrings.GetString(-412213033)
                        result.Code = headerObjects.FileObjects(0).RecordFileObjects(0).Values(i)
                End Select
            Next

            Return result

        End Function

        ''' <summary>
        ''' Converts the forensic text representation of a datetime to a valid datetime object.
        ''' </summary>
        ''' <param name="value">The EwfDate value</param>
        ''' <returns>DateTime.</returns>
        Private Function ParseEwfDate(ByVal value As String) As DateTime

            If String.IsNullOrEmpty(value) Then Return DateTime.MinValue
            If String.Equals(value, "0001-01-01T00:00:00") Then Return DateTime.MinValue

            Dim components As String() = value.Split(New Char() {"-"c, "T"c, ":"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim parsedDate As Date

            Try
                parsedDate = New Date(CInt(components(0)), CInt(components(1)), CInt(components(2)), CInt(components(3)), CInt(components(4)), CInt(components(5)))
            Catch ex As System.ArgumentOutOfRangeException
                ' We can at least catch the underflow and return a valid particularly low value.
                '-------------------------------------------------------------------------
                parsedDate = DateTime.MinValue
            End Try

            Return parsedDate

        End Function

        ''' <summary>
        ''' Reads the hash data.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <returns>The MD5 hash bytes.</returns>
        Private Function ReadHash(ByVal segmentReader As BinaryReader) As Byte()
            With segmentReader
                Return .ReadBytes(16)
            End With
        End Function

        ''' <summary>
        ''' Reads the digest data.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <returns>The SHA1 hash bytes.</returns>
        Private Function ReadDigest(ByVal segmentReader As BinaryReader) As Byte()
            With segmentReader
                ' Drop the md5 hash.
                '-------------------------------------------------------------------------
                .BaseStream.Seek(16, IO.SeekOrigin.Current)

                ' Return the sha1 hash.
                '-------------------------------------------------------------------------
                Return .ReadBytes(20)
            End With
        End Function

        ''' <summary>
        ''' Parses and reads all supported data stored in the xhash object.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        Private Sub ReadXhash(ByVal segmentReader As BinaryReader)

            ' uses little-endian byte order
            '------------------------------------------------------------------------------------------
            Dim version As UInt16 = segmentReader.ReadUInt16()

            ' IX + 0x02, 2 int8 values, trailing debris.
            '------------------------------------------------------------------------------------------
            segmentReader.BaseStream.Seek(2, IO.SeekOrigin.Current)

            ' Get the md5/sha1.
            '------------------------------------------------------------------------------------------
            Select Case version
                Case 7
                    _hash = segmentReader.ReadBytes(16)
                Case 8
                    _digest = segmentReader.ReadBytes(20)
            End Select

        End Sub

        ''' <summary>
        ''' Reads the vferstring from the stream until the final null terminator is read.
        ''' </summary>
        ''' <param name="segmentReader">The stream pointing as the beginning of the vferstring.</param>
        ''' <param name="dataLength">The size of the data in the stream designated as a vferstring.</param>
        ''' <returns>The parsed value text.</returns>
        Private Function ReadVferString(ByVal segmentReader As BinaryReader, ByVal dataLength As Integer) As String

            Dim rawData As Byte() = ReadSectionBytes(segmentReader, dataLength)
            Dim parsedValue As String = String.Empty

            Try
                Dim pTemp As String = HexEncoding.DecodeBytes(rawData, _ansiCodePageDefault).TrimEnd(Convert.ToChar(0))
                parsedValue = pTemp
            Catch
                Return String.Empty

            End Try

            Return parsedValue

        End Function

        ''' <summary>
        ''' Reads up to the given number of bytes, limited to the data remaining in the stream.
        ''' </summary>
        ''' <param name="reader">The reader positioned at the data.</param>
        ''' <param name="count">The number of bytes declared for the data.</param>
        ''' <returns>The bytes read.</returns>
        Private Shared Function ReadSectionBytes(ByVal reader As BinaryReader, ByVal count As Long) As Byte()
            If count < 0 Then Throw New System.IO.InvalidDataException("Section data length is invalid.")
            Dim available As Long = Math.Max(0L, reader.BaseStream.Length - reader.BaseStream.Position)
            Return reader.ReadBytes(CInt(Math.Min(count, available)))
        End Function

        ''' <summary>
        ''' Reads all supported data stored in the Ltree section.
        ''' </summary>
        ''' <param name="segmentReader">Segment stream to be read.</param>
        ''' <param name="sectionLength">The total length of the section.</param>
        ''' <returns>A List(Of LvfEntry) containing the ltree file/folder index values.</returns>
        Private Function ReadLtreeSection(ByVal segmentReader As BinaryReader, ByVal sectionLength As Long) As List(Of LvfEntry)

            ' Create the results object.
            '-------------------------------------------------------------------------
            Dim ltree As New List(Of LvfEntry)

            ' Skip the guid.
            ' We don't currently use it.
            '-------------------------------------------------------------------------
            segmentReader.ReadBytes(16)

            ' Get the file data length.
            '-------------------------------------------------------------------------
            Dim binarySize As UInt32 = segmentReader.ReadUInt32()

            ' Skip the padding and checksum.
            ' We don't currently use any of these values.
            '-------------------------------------------------------------------------
            segmentReader.ReadBytes(4)
            segmentReader.ReadUInt32()
            segmentReader.ReadBytes(20)

            ' Get the file index with the decompression process.
            '-------------------------------------------------------------------------
            Dim ltreeFileObjects As New EvfStreamUtils.FileObjectList

            Try
                ltreeFileObjects = EvfStreamUtils.ReadFileObjectBasedStorage(New SubStream(segmentReader.BaseStream, segmentReader.BaseStream.Position, binarySize), CInt(binarySize), False, True, 1252)
            Catch

            End Try

            ' Exit if there aren't file objects.
            '-------------------------------------------------------------------------
            If ltreeFileObjects.IsEmpty Then Return Nothing

            ' Read the data from the file objects if there is data to read.
            '-------------------------------------------------------------------------
            If ltreeFileObjects.FileObjects.Count = 5 AndAlso ltreeFileObjects.FileObjects(4).Tag = "ltreeHeader" Then

                Dim pIndex As Integer
                Dim pValue As String

                ' Loop through the record file objects for the index section.
                '-------------------------------------------------------------------------
                For i As Integer = 0 To ltreeFileObjects.FileObjects(4).RecordFileObjects.Count - 1
                    Dim obj As New LvfEntry

                    ' Check the data fork size.
                    '-------------------------------------------------------------------------
                    pIndex = ltreeFileObjects.FileObjects(4).Fields.FindIndex(Function(val1) val1 = "l")
                    If pIndex >= 0 Then
                        pValue = ltreeFileObjects.FileObjects(4).RecordFileObjects(i).Values(pIndex)
                        Int64.TryParse(pValue, obj.DataForkSize)
                    End If

                    ' Check the primary data key.
                    '-------------------------------------------------------------------------
                    pIndex = ltreeFileObjects.FileObjects(4).Fields.FindIndex(Function(val1) val1 = "k")
                    If pIndex >= 0 Then

                        pValue = ltreeFileObjects.FileObjects(4).RecordFileObjects(i).Values(pIndex)
                        Dim values As String() = pValue.Split(" "c)

                        If values.Length = 1 Then
                            obj.Index = CInt(pValue)
                        ElseIf values.Length = 3 Then
                            obj.Index = CInt(values(0))
                            obj.OffsetInTotalImage = Convert.ToInt64(values(1), 16)
                            obj.Size = Convert.ToInt64(values(2), 16)
                        End If
                    End If

                    ' Get the name value.
                    '-------------------------------------------------------------------------
                    pIndex = ltreeFileObjects.FileObjects(4).Fields.FindIndex(Function(val1) val1 = ResourceStrings.GetString(-412211519))
                    If pIndex >= 0 Then
                        pValue = ltreeFileObjects.FileObjects(4).RecordFileObjects(i).Values(pIndex)
                        obj.Name = pValue
                    End If

                    ' add root directory
                    '-------------------------------------------------------------------------
                    If String.IsNullOrEmpty(obj.Name) Then obj.Name = "root"

                    ' Get the number of sub items.
                    '-------------------------------------------------------------------------
                    Dim obj2 = ltreeFileObjects.FileObjects(4).RecordFileObjects(i)
                    obj.SubItems = obj2.IndexValue2.Value

                    ' add fork flag
                    '-------------------------------------------------------------------------
                    pIndex = ltreeFileObjects.FileObjects(4).Fields.FindIndex(Function(val1) val1 = ResourceStrings.GetString(-412211511))
                    If pIndex >= 0 Then
                        pValue = ltreeFileObjects.FileObjects(4).RecordFileObjects(i).Values(pIndex)
                        If pValue = "data" Then obj.HasDataFork = True
                    End If

                    ' add data fork offset
                    '-------------------------------------------------------------------------
                    pIndex = ltreeFileObjects.FileObjects(4).Fields.FindIndex(Function(val1) val1 = "of")
                    If pIndex >= 0 Then
                        pValue = ltreeFileObjects.FileObjects(4).RecordFileObjects(i).Values(pIndex)
                        If Not String.IsNullOrEmpty(pValue) Then
                            Dim ofs As Int64
                            Int64.TryParse(pValue, ofs)
                            obj.DataForkOffsetInFile = ofs
                        End If
                    End If

                    pIndex = ltreeFileObjects.FileObjects(4).Fields.FindIndex(Function(val1) val1 = "s")
                    If pIndex >= 0 Then
                        pValue = ltreeFileObjects.FileObjects(4).RecordFileObjects(i).Values(pIndex)
                        If Not String.IsNullOrEmpty(pValue) Then
                            Dim sidx As UInt64
                            UInt64.TryParse(pValue, sidx)
                            obj.Flags = sidx
                        End If
                    End If

                    ' Add to the results collection.
                    '-------------------------------------------------------------------------
                    ltree.Add(obj)
                Next

            End If

            Return ltree

        End Function

#End Region

#Region "Private File Index EAV Methods"

        ''' <summary>
        ''' Links data fork entries to the entries located at their data fork offset.
        ''' </summary>
        Private Sub ConfigureFileObjectTree()

            If _fileIndex Is Nothing OrElse _fileIndex.Count = 0 Then Return

            For i As Integer = 0 To _fileIndex.Count - 1

                Dim obj = _fileIndex(i)
                If obj.DataForkOffsetInFile.HasValue Then

                    Dim targetOffset As Long = obj.DataForkOffsetInFile.Value
                    Dim index As Integer = _fileIndex.FindIndex(Function(entry) entry.OffsetInTotalImage = targetOffset)

                    If index >= 0 Then
                        ' Linking path should already be established.
                        '--------------------------------------------------------------
                        Dim linkedEntry = _fileIndex(index)
                        If linkedEntry.LinkedEntries Is Nothing Then linkedEntry.LinkedEntries = New List(Of Integer)
                        linkedEntry.LinkedEntries.Add(i)
                        _fileIndex(index) = linkedEntry
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Links parent index to children.
        ''' </summary>
        Private Sub ConfigureFileObjectLinks()
            If _fileIndex Is Nothing OrElse _fileIndex.Count = 0 Then Return

            Dim currentIndex As Integer = 0
            Dim currentChild As Integer = currentIndex + 1
            For c As Integer = 0 To _fileIndex(currentIndex).SubItems - 1
                If currentChild >= _fileIndex.Count Then Exit For
                LinkFileObjectParentAndChildren(currentIndex, currentChild)
            Next
        End Sub

        ''' <summary>
        ''' Adds child index to main new parent item.
        ''' </summary>
        ''' <param name="parentIndex">Index of the parent file.</param>
        ''' <param name="currentChild">Index of the child file.</param>
        Private Sub LinkFileObjectParentAndChildren(ByVal parentIndex As Integer, ByRef currentChild As Integer)
            ' Each pending entry holds a parent index and the number of children still to link.
            Dim pending As New Stack(Of Long())
            pending.Push(New Long() {parentIndex, 1})

            Do While pending.Count > 0 AndAlso currentChild < _fileIndex.Count
                Dim frame As Long() = pending.Peek()
                If frame(1) <= 0 Then
                    pending.Pop()
                    Continue Do
                End If
                frame(1) -= 1

                Dim updatedEntry = _fileIndex(currentChild)
                updatedEntry.Parent = CInt(frame(0))
                _fileIndex(currentChild) = updatedEntry

                pending.Push(New Long() {currentChild, CLng(_fileIndex(currentChild).SubItems)})

                currentChild += 1
            Loop
        End Sub

#End Region

#Region "Private Forensic Methods"

        Private Sub ReadChunk()

            ' We have to work out what table our start chunk is in...
            '-------------------------------------------------------------------------
            _uncompressed = Nothing

            ' Find required sector table.
            '-------------------------------------------------------------------------
            Dim reader As BinaryReader
            Dim offset As Int64 = ((_currentChunk - _chunkTables(_currentChunkTable).StartChunk) * 4) + _chunkTables(_currentChunkTable).StartOffset

            reader = New BinaryReader(_stream)
            reader.BaseStream.Seek(offset, IO.SeekOrigin.Begin)

            Dim start As Integer = reader.ReadInt32()
            Dim [end] As Integer = reader.ReadInt32()
            Dim isCompressed As Boolean = ((start >> 31) <> 0)
            Dim startChunk As Long = (start And Int32.MaxValue) + _chunkTables(_currentChunkTable).BaseOffset
            Dim endChunk As Long = ([end] And Int32.MaxValue) + _chunkTables(_currentChunkTable).BaseOffset
            Dim dataLength As Long

            If _currentChunk = _chunkTables(_currentChunkTable).EndChunk Then

                ' Last block from data chunk.
                '-------------------------------------------------------------------------
                dataLength = _chunkTables(_currentChunkTable).EndOffset - startChunk - 4
            Else

                ' Standard block from data chunk.
                '-------------------------------------------------------------------------
                dataLength = endChunk - startChunk - 4

            End If

            ' Read from file.
            '-------------------------------------------------------------------------
            reader.BaseStream.Seek(startChunk, IO.SeekOrigin.Begin)
            Dim b As Byte() = ReadSectionBytes(reader, dataLength)

            If isCompressed Then
                If isCompressed Then

                    If dataLength = _chunkSize Then

                        ' Chunk is not compressed correctly so we can simply use it raw.
                        '-------------------------------------------------------------------
                        _uncompressed = b
                    Else

                        If _currentChunk <> _chunkCount Then

                            ' Decompress standard chunk.
                            '-------------------------------------------------------------------
                            _uncompressed = ZLib.Decompress(b, _chunkSize)

                        Else
                            If dataLength = _lastChunkSize Then

                                ' Last chunk is not compressed correctly so we can simply use it raw.
                                '-------------------------------------------------------------------
                                _uncompressed = b
                            Else
                                ' Decompress last chunk.
                                '-------------------------------------------------------------------
                                _uncompressed = ZLib.Decompress(b, _lastChunkSize)

                            End If
                        End If
                    End If
                End If
            Else
                ' The chunk is not compressed so we read raw.
                '-------------------------------------------------------------------
                _uncompressed = b
            End If
        End Sub

#End Region

#Region "Stream Not Public Methods"

        ''' <summary>
        ''' Disposes of the current stream.
        ''' </summary>
        ''' <param name="disposing">Indicates whether managed resources should be disposed of.</param>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If Not _isDisposed Then
                If disposing Then

                    ' Dispose of Managed Resources.
                    '-------------------------------------------------------------------------
                    If _stream IsNot Nothing Then _stream.Dispose()

                End If

            End If

            ' Call the base Dispose method.
            '-------------------------------------------------------------------------
            MyBase.Dispose(disposing)

        End Sub

#End Region

    End Class

#End Region

End Namespace
