Option Strict On
Option Explicit On
Option Infer On

Imports System.IO
Imports RENLAVO.Utilities.Compression

Namespace DiscUtils

    Public Class Ex01Stream
        Inherits Stream

#Region "Constants"

        Public Const FileSignatureEVF2 As Int64 = 36321323789997637L
        Public Const FileSignatureLEF2 As Int64 = 36321323789993292L
        Public Const LinkRecordSize As Integer = 64

#End Region

#Region "Enums & Structures"

        Public Enum CaseDataWriteBlocker
            Unknown = 0
            FastBloc = 1
            Tableau = 2
        End Enum

        Public Structure LinkRecord
            Public Tag As UInt32
            Public Flags As UInt32
            Public [Next] As UInt64
            Public DataSize As UInt64
            Public RecordSize As UInt32
            Public PadSize As UInt32
            Public MD5Hash As Byte()
            Public ReservedNull As UInt32()
            Public Adler32 As UInt32
        End Structure

        Public Enum LinkRecordFlagBits
            MD5HASHED = 1
            ENCRYPTED = 2
        End Enum

        Public Enum LinkTag
            DeviceInformation = 1
            CaseData = 2
            SectorData = 3
            SectorTable = 4
            ErrorTable = 5
            SessionTable = 6
            IncrementData = 7
            MD5Data = 8
            SHA1Data = 9
            RestartData = 10
            EncryptionKeys = 11
            MemoryExtentsTable = 12
            NextRecord = 13
            FinalInfo = 14
            Done = 15
            AnalyticalData = 16
            SHA256Data = 18
            SHA512Data = 19
            LEF2Type32 = 32
            LEF2Type33 = 33
            LEF2Type34 = 34
            LEF2Type35 = 35
        End Enum

#End Region

#Region "Structures"

        Private Structure DeviceInfo
            Public Property HasData As Boolean
            Public SerialNumber As String
            Public Model As String
            Public TotalSectors As Long
            Public HPASectors As Long
            Public DCOSectors As Long
            Public RamSectors As Integer
            Public LogSector As Integer
            Public ProcessId As Integer
            Public DriveType As DeviceInfoDriveType
            Public Label As String
            Public IsPhysical As Boolean
            Public BytesPerSector As Integer
        End Structure

        Private Structure CaseInfo
            Public Property HasData As Boolean
            Public CaseNumber As String
            Public EvidenceNumber As String
            Public Name As String
            Public Examiner As String
            Public Notes As String
            Public Application As String
            Public AppVersion As String
            Public OSVersion As String
            Public TargetTime As DateTime
            Public ActualTime As DateTime
            Public TotalBlocks As Long
            Public CompressionType As Integer
            Public SectorsPerBlock As Integer
            Public Granularity As Integer
            Public WriteBlocker As CaseDataWriteBlocker
        End Structure

        Private Structure EvfV2HeaderData
            Public signature As UInt64
            Public majorVersion As Byte
            Public minorVersion As Byte
            Public compressionMethod As UInt16
            Public segmentNumber As UInt32
            Public setIdentifier As Byte()
        End Structure

        Private Structure LEFV2HeaderData
            Public signature As UInt64
            Public localeType As UInt32
            Public reserved As UInt32
        End Structure

        Private Structure SectionDescriptor
            Public idEvf2 As UInt32
            Public reservedFlags() As UInt32
        End Structure

        Private Structure TableHeaderData
            Public tableBaseOffset As UInt64
            Public numberOfEntries As UInt32
            Public padding1 As UInt32
            Public tableHeaderCheckSum As UInt32
        End Structure

        Private Structure TableEntryData
            Public chunkOffset As UInt64
            Public chunkSize As UInt32
            Public checkSum As UInt32
        End Structure

        Private Structure EvfV2SectionData
            Public dataOffset As UInt64
            Public dataSize As UInt32
            Public reserved() As UInt32
        End Structure

        Private Structure FileObjectOffsetData
            Public startOfFileObjectBasedStorage As UInt64
            Public fileObjectOffset As UInt64
        End Structure

        Private Structure LEF2LinkAndAccessData
            Public ExtentsSize As Long
            Public ItemType As Integer
            Public ItemOffset As Long
            Public ItemSize As Long
            Public Name As String
            Public ParentFolderItemCount As Integer
            Public IsFlagged As Boolean
            Public ItemFlags As Nullable(Of UInt64)
            Public ExtentsOffset As Nullable(Of Long)
            Public ParentFolderIndex As Nullable(Of Integer)
            Public ChildIndexes As List(Of Integer)
        End Structure

        Private Structure SegmentFileInfo
            Public SegmentFilePath As String
            Public SegmentFileOffset As UInt64
            Public BlockStart As UInt64
            Public BlockEnd As UInt64
        End Structure

#End Region

#Region "Enumertaions"

        Public Enum ImageType
            Unknown = 0
            ImageFile = 1
            LogicalEvidence = 2
        End Enum

        Public Enum DeviceInfoDriveType
            Unknown = 0
            Removable = 1
            Fixed = 2
            CDROM = 3
            RAMDisk = 4
            Palm = 5
            LogicalEvidence = 6
            Memory = 7
            Detachable = 8
        End Enum

#End Region

#Region "Private Members"

        Private _baseStream As Stream
        Private _blockMap As List(Of SegmentFileInfo)
        Private _segmentFilePath As String = String.Empty
        Private _activeSegmentFilePath As String = String.Empty
        Private _streamLengthEvf As Long = 0
        Private _streamPosition As Long = 0
        Private _activeBlockOffset As Integer = 0
        Private _activeBlockNumber As Long = 0
        Private _currentBlockIndex As Integer = 0
        Private _activeBlockData() As Byte = Nothing
        Private _blockSize As Integer = 0
        Private _lastBlockSize As Integer = 0
        Private _finalBlockNumber As Long = 0
        Private _isPartial As Boolean = False
        Private _disposed As Boolean
        Private _evfCompressionMethod As UInt16
        Private _setIdentifier As Byte()
        Private _deviceInfo As DeviceInfo = Nothing
        Private _caseInfo As CaseInfo = Nothing
        Private _md5Hash As Byte()
        Private _sha1Hash As Byte()
        Private _sha256Hash As Byte()
        Private _sha512Hash As Byte()
        Private _linksAndAccessesData As List(Of LEF2LinkAndAccessData) = Nothing

#End Region

#Region "Constructors & Destructors"

        Public Sub New(ByVal segmentFilePath As String)
            MyBase.New()
            If String.IsNullOrEmpty(segmentFilePath) Then
                Throw New ArgumentException("Argument '", segmentFilePath)
            End If
            If Not File.Exists(segmentFilePath) Then
                Throw New FileNotFoundException("File not found: " & segmentFilePath)
            End If
            Me._segmentFilePath = segmentFilePath

            Me._deviceInfo.HasData = True
            Me._caseInfo.HasData = True

            ' Read the segment list (blocklist)
            Me.ReadSegmentFiles()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If Not Me._disposed Then
                If disposing AndAlso Me._baseStream IsNot Nothing Then
                    Me._baseStream.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Stream Implementation"

        Public Overrides ReadOnly Property CanRead As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanSeek As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanWrite As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub Flush()
        End Sub

        Public Overrides ReadOnly Property Length As Long
            Get
                Return Me._streamLengthEvf
            End Get
        End Property

        Public Overrides Property Position As Long
            Get
                Return Me._streamPosition + Me._activeBlockOffset
            End Get

            Set(ByVal value As Long)
                Dim blnResult As Long = Me.Seek(CLng(value), SeekOrigin.Begin)
            End Set
        End Property

        Public Overloads Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            Dim intDestOffset As Integer = offset
            Dim intRequestLength As Integer = count
            Dim intBytesRead As Integer = 0
            Dim blnFirst As Boolean = True
            If buffer Is Nothing Then
                Throw New ArgumentNullException
            End If
            If (offset + count) > buffer.Length Then
                Throw New ArgumentException
            End If
            If (offset < 0 Or count < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            Dim intReadSize As Integer
            If count = 0 OrElse (Me._streamPosition + Me._activeBlockOffset) >= Me._streamLengthEvf Then Return 0
            Dim intSourceOffset As Integer = Me._activeBlockOffset
            Dim intBlockSize As Integer
            Do
                intReadSize = Me._activeBlockData.Length

                If Me._activeBlockNumber = Me._finalBlockNumber Then
                    intBlockSize = Me._lastBlockSize
                Else
                    intBlockSize = Me._blockSize
                End If
                If blnFirst AndAlso intReadSize > intBlockSize - intSourceOffset Then intReadSize = intBlockSize - intSourceOffset
                If intReadSize > intRequestLength Then intReadSize = intRequestLength
                Array.Copy(Me._activeBlockData, intSourceOffset, buffer, intDestOffset, intReadSize)
                intBytesRead += intReadSize
                intDestOffset += intReadSize
                If intSourceOffset + intReadSize < intBlockSize Then
                    Me._activeBlockOffset += intReadSize
                Else
                    Me._streamPosition += (intSourceOffset + intReadSize)
                    Me._activeBlockOffset = 0
                End If
                intRequestLength -= intReadSize
                If (intRequestLength = 0 And Me._activeBlockOffset > 0) OrElse (Me._activeBlockNumber = Me._finalBlockNumber) Then
                    Exit Do
                End If
                If blnFirst Then
                    intSourceOffset = 0
                    blnFirst = False
                End If
                Me._activeBlockNumber += 1
                Me._activeBlockData = Nothing
                If Me._activeBlockNumber >= Me._blockMap(Me._currentBlockIndex).BlockStart AndAlso Me._activeBlockNumber <= Me._blockMap(Me._currentBlockIndex).BlockEnd Then
                Else
                    Me._currentBlockIndex += 1
                    If Me._blockMap(Me._currentBlockIndex - 1).SegmentFilePath <> Me._blockMap(Me._currentBlockIndex).SegmentFilePath Then
                        Me._baseStream.Dispose()
                        Me._baseStream = Nothing
                        Me._baseStream = New FileStream(Me._blockMap(Me._currentBlockIndex).SegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    End If
                End If
                Me.ReadChunk()
                If intRequestLength = 0 Then
                    Exit Do
                End If
            Loop
            Return intBytesRead
        End Function

        Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long
            Dim lngPosition As Long
            Dim intBlockNumber As Long
            Dim intBlockOffset As Integer
            Select Case origin
                Case System.IO.SeekOrigin.Begin
                    lngPosition = CLng(offset)
                Case System.IO.SeekOrigin.Current
                    lngPosition = Me._streamPosition + Me._activeBlockOffset + offset
                Case System.IO.SeekOrigin.End
                    lngPosition = Me._streamLengthEvf + offset
            End Select
            If lngPosition < 0 Then
                Throw New IOException("An attempt was made to move the position before the beginning of the stream.")
            End If
            intBlockNumber = CInt(lngPosition \ Me._blockSize)
            intBlockOffset = CInt(lngPosition Mod Me._blockSize)

            ' If the requested new position is past the end of the stream, set the block offset such that the
            ' returned position will be correct.
            If lngPosition >= Me._streamLengthEvf Then
                intBlockOffset += CInt(intBlockNumber - Me._finalBlockNumber) * Me._blockSize
                intBlockNumber = Me._finalBlockNumber
            End If

            ' If the requested length is within the active block...
            If intBlockNumber = Me._activeBlockNumber Then
                Dim lngBlockStart As Long = Me._activeBlockNumber * Me._blockSize
                If Me._streamPosition <> lngBlockStart Then Me._streamPosition = lngBlockStart
                Me._activeBlockOffset = intBlockOffset
                Seek = Me._streamPosition + Me._activeBlockOffset
            Else
                For x As Integer = 0 To Me._blockMap.Count - 1
                    ' If the required block is in the _currentSegment
                    If intBlockNumber >= Me._blockMap(x).BlockStart AndAlso intBlockNumber <= Me._blockMap(x).BlockEnd Then
                        ' If the required block is in another segment file then switch files
                        If x <> Me._currentBlockIndex AndAlso Me._blockMap(x).SegmentFilePath <> Me._blockMap(Me._currentBlockIndex).SegmentFilePath Then
                            Me._baseStream.Dispose()
                            Me._baseStream = Nothing
                            Me._baseStream = New FileStream(Me._blockMap(x).SegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        End If
                        Me._currentBlockIndex = x
                        Me._activeBlockNumber = intBlockNumber
                        Me.ReadChunk()
                        Me._streamPosition = Me._activeBlockNumber * Me._blockSize
                        Me._activeBlockOffset = intBlockOffset
                        Exit For
                    End If
                Next
                Seek = Me._streamPosition + Me._activeBlockOffset
            End If
        End Function

        Public Overrides Sub SetLength(ByVal value As Long)
            ' interface stub
        End Sub

        Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            ' interface stub - this class does not support write access...
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property BlockSize As Long
            Get
                Return Me._blockSize
            End Get
        End Property

        Public ReadOnly Property BlockCount As Long
            Get
                Return CLng(Me._blockMap(Me._blockMap.Count - 1).BlockEnd + 1)
            End Get
        End Property

        Public ReadOnly Property Guid As String
            Get
                If Not Me._setIdentifier Is Nothing Then
                    Return BitConverter.ToString(Me._setIdentifier)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property SerialNumber As String
            Get
                Return Me._deviceInfo.SerialNumber
            End Get
        End Property

        Public ReadOnly Property Model As String
            Get
                Return Me._deviceInfo.Model
            End Get
        End Property

        Public ReadOnly Property TotalSectors As Long
            Get
                Return Me._deviceInfo.TotalSectors
            End Get
        End Property

        Public ReadOnly Property HPASectors As Long
            Get
                Return Me._deviceInfo.HPASectors
            End Get
        End Property

        Public ReadOnly Property DCOSectors As Long
            Get
                Return Me._deviceInfo.DCOSectors
            End Get
        End Property

        Public ReadOnly Property RamSectors As Integer
            Get
                Return Me._deviceInfo.RamSectors
            End Get
        End Property

        Public ReadOnly Property LogSector As Integer
            Get
                Return Me._deviceInfo.LogSector
            End Get
        End Property

        Public ReadOnly Property ProcessId As Integer
            Get
                Return Me._deviceInfo.ProcessId
            End Get
        End Property

        Public ReadOnly Property DriveType As DeviceInfoDriveType
            Get
                Return Me._deviceInfo.DriveType
            End Get
        End Property

        Public ReadOnly Property Label As String
            Get
                Return Me._deviceInfo.Label
            End Get
        End Property

        Public ReadOnly Property IsPhysicalDisk As Boolean
            Get
                Return Me._deviceInfo.IsPhysical
            End Get
        End Property

        Public ReadOnly Property BytesPerSector As Integer
            Get
                Return Me._deviceInfo.BytesPerSector
            End Get
        End Property

        Public ReadOnly Property CaseNumber As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.CaseNumber) Then
                    Return Me._caseInfo.CaseNumber.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property EvidenceNumber As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.EvidenceNumber) Then
                    Return Me._caseInfo.EvidenceNumber.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.Name) Then
                    Return Me._caseInfo.Name.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property Examiner As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.Examiner) Then
                    Return Me._caseInfo.Examiner.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property Notes As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.Notes) Then
                    Return Me._caseInfo.Notes.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' The acquiring application's name. The case data key that holds it is hidden in the
        ''' other copy of this class, so no case below sets it and it stays empty.
        ''' </summary>
        Public ReadOnly Property Application As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.Application) Then
                    Return Me._caseInfo.Application.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property AppVersion As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.AppVersion) Then
                    Return Me._caseInfo.AppVersion.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property OSVersion As String
            Get
                If Not String.IsNullOrEmpty(Me._caseInfo.OSVersion) Then
                    Return Me._caseInfo.OSVersion.Trim
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property TargetTime As DateTime
            Get
                Return Me._caseInfo.TargetTime
            End Get
        End Property

        Public ReadOnly Property ActualTime As DateTime
            Get
                Return Me._caseInfo.ActualTime
            End Get
        End Property

        Public ReadOnly Property TotalBlocks As Long
            Get
                Return Me._caseInfo.TotalBlocks
            End Get
        End Property

        Public ReadOnly Property Compression As Integer
            Get
                Return Me._caseInfo.CompressionType
            End Get
        End Property

        Public ReadOnly Property IsCompressed As Boolean
            Get
                If Me._caseInfo.CompressionType = 0 Then Return False Else Return True
            End Get
        End Property

        Public ReadOnly Property SectorsPerBlock As Integer
            Get
                Return Me._caseInfo.SectorsPerBlock
            End Get
        End Property

        Public ReadOnly Property Granularity As Integer
            Get
                Return Me._caseInfo.Granularity
            End Get
        End Property

        Public ReadOnly Property WriteBlocker As CaseDataWriteBlocker
            Get
                Return Me._caseInfo.WriteBlocker
            End Get
        End Property

        Public ReadOnly Property MD5Hash As String
            Get
                Dim strMD5Hash As String
                If Not Me._md5Hash Is Nothing Then
                    strMD5Hash = BitConverter.ToString(Me._md5Hash)
                Else
                    strMD5Hash = String.Empty
                End If
                Return strMD5Hash
            End Get
        End Property

        Public ReadOnly Property SHA1Hash As String
            Get
                Dim strSHA1Hash As String
                If Not Me._sha1Hash Is Nothing Then
                    strSHA1Hash = BitConverter.ToString(Me._sha1Hash)
                Else
                    strSHA1Hash = String.Empty
                End If
                Return strSHA1Hash
            End Get
        End Property

        Public ReadOnly Property SHA256Hash As String
            Get
                If Not Me._sha256Hash Is Nothing Then
                    Return BitConverter.ToString(Me._sha256Hash)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property SHA512Hash As String
            Get
                If Not Me._sha512Hash Is Nothing Then
                    Return BitConverter.ToString(Me._sha512Hash)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public ReadOnly Property IsPartialAcquisition As Boolean
            Get
                Return Me._isPartial
            End Get
        End Property

        Public ReadOnly Property IsLogicalEvidence As Boolean
            Get
                If Me._deviceInfo.DriveType = DeviceInfoDriveType.LogicalEvidence Then Return True Else Return False
            End Get
        End Property

#End Region

#Region "Public Methods"

        Public Function ReadBlock(ByVal blockNumber As Integer) As Byte()
            If blockNumber = Me._activeBlockNumber Then
                Dim intBlockSize As Integer
                If Me._activeBlockNumber = Me._finalBlockNumber Then
                    intBlockSize = Me._lastBlockSize
                Else
                    intBlockSize = Me._blockSize
                End If
                Me._streamPosition = CLng(Me._activeBlockNumber * Me._blockSize + intBlockSize)
                Me._activeBlockOffset = 0
                Return Me._activeBlockData
            Else
                For x As Integer = 0 To Me._blockMap.Count - 1
                    ' If the required block is in the _currentSegment
                    If blockNumber >= Me._blockMap(x).BlockStart AndAlso blockNumber <= Me._blockMap(x).BlockEnd Then
                        ' If the required block is in another segment file then switch files
                        If x <> Me._currentBlockIndex AndAlso Me._blockMap(x).SegmentFilePath <> Me._blockMap(Me._currentBlockIndex).SegmentFilePath Then
                            Me._baseStream.Dispose()
                            Me._baseStream = Nothing
                            Me._baseStream = New FileStream(Me._blockMap(x).SegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        End If
                        Me._currentBlockIndex = x
                        Me._activeBlockNumber = blockNumber
                        Me.ReadChunk()
                        Dim intBlockSize As Integer
                        If Me._activeBlockNumber = Me._finalBlockNumber Then
                            intBlockSize = Me._lastBlockSize
                        Else
                            intBlockSize = Me._blockSize
                        End If
                        Me._streamPosition = CLng(Me._activeBlockNumber * Me._blockSize + intBlockSize)
                        Me._activeBlockOffset = 0
                        Exit For
                    End If
                Next
                Return Me._activeBlockData
            End If
        End Function

        Public Function GetLEF2FileIndex(ByVal offset As Long) As List(Of Integer)
            If Me._linksAndAccessesData Is Nothing OrElse Me._linksAndAccessesData.Count = 0 Then Return Nothing
            Dim indexes As New List(Of Integer)
            For x As Integer = 0 To Me._linksAndAccessesData.Count - 1
                If Me._linksAndAccessesData(x).ItemType <> 0 Then
                    If offset >= Me._linksAndAccessesData(x).ItemOffset AndAlso offset < Me._linksAndAccessesData(x).ItemOffset + Me._linksAndAccessesData(x).ItemSize Then
                        indexes.Add(x)
                    Else
                        If Me._linksAndAccessesData(x).ItemFlags.HasValue Then
                            If (Me._linksAndAccessesData(x).ItemFlags And 67108864UL).Value <> 0 Then
                                If offset >= Me._linksAndAccessesData(x).ExtentsOffset AndAlso offset < Me._linksAndAccessesData(x).ExtentsOffset + Me._linksAndAccessesData(x).ExtentsSize Then
                                    indexes.Add(x)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            If indexes.Count > 0 Then Return indexes Else Return Nothing
        End Function

        Public Function GetLEF2FilePath(ByVal index As Integer) As String
            If Me._linksAndAccessesData Is Nothing OrElse Me._linksAndAccessesData.Count = 0 Then Return Nothing
            If index < 0 OrElse index > Me._linksAndAccessesData.Count - 1 Then Return String.Empty
            Dim entry As LEF2LinkAndAccessData = Me._linksAndAccessesData(index)
            Dim entries As New List(Of String)
            entries.Add(entry.Name)
            Do While entry.ParentFolderIndex.HasValue
                entry = Me._linksAndAccessesData(entry.ParentFolderIndex.Value)
                entries.Add(entry.Name)
            Loop
            entries.Reverse()
            Return IO.Path.Combine(entries.ToArray)
        End Function

        Public Function GetLEF2FileOffset(ByVal index As Integer, offset As Long) As Long
            If Me._linksAndAccessesData Is Nothing OrElse Me._linksAndAccessesData.Count = 0 Then Return -1
            If index < 0 OrElse index > Me._linksAndAccessesData.Count - 1 Then Return -1
            Dim entry As LEF2LinkAndAccessData = Me._linksAndAccessesData(index)
            If entry.ExtentsOffset.HasValue Then
                Return offset - Me._linksAndAccessesData(index).ExtentsOffset.Value
            Else
                Return offset - Me._linksAndAccessesData(index).ItemOffset
            End If
        End Function

        Public Function IsLEF2FileDeleted(ByVal index As Integer) As Boolean
            If Me._linksAndAccessesData Is Nothing OrElse Me._linksAndAccessesData.Count = 0 Then Return False
            If index < 0 OrElse index > Me._linksAndAccessesData.Count - 1 Then Return False

            Return Me._linksAndAccessesData(index).ItemFlags.HasValue AndAlso (Me._linksAndAccessesData(index).ItemFlags.Value And 128UL) <> 0
        End Function

        Public Shared Function GetEVF2Extension(segmentNumber As Integer, imageType As ImageType) As String
            Dim strExtension As String = String.Empty
            Dim intSingleStart As Integer = 120     ' "x"
            Dim strBasename As String = "E"
            Dim strBaseExtension1 As String = "x"
            Dim strBaseExtension2 As String = "A"
            Dim strBaseExtension3 As String = "Yes"
            If imageType = Ex01Stream.ImageType.LogicalEvidence Then strBasename = "L"
            Select Case segmentNumber
                Case 1 To 99
                    strExtension = "." & strBasename & strBaseExtension1 & segmentNumber.ToString("00")
                Case 100 To 775
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 100) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 776 To 1451
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 776) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 1452 To 2127
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 1452) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 2128 To 2803
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 2128) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 2804 To 3479
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 2804) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 3480 To 4155
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 3480) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 4156 To 4831
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 4156) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 4832 To 5507
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 4832) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 5508 To 6183
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 5508) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
                Case 6184 To 6859
                    strBaseExtension1 = Convert.ToChar((segmentNumber - 100) \ 676 + intSingleStart)
                    strBaseExtension2 = Convert.ToChar((segmentNumber - 6184) \ 26 + 65)
                    strBaseExtension3 = Convert.ToChar((segmentNumber - 100) Mod 26 + 65)
                    strExtension = "." & strBasename & strBaseExtension1 & strBaseExtension2 & strBaseExtension3
            End Select
            Return strExtension
        End Function

#End Region

#Region "Private Methods"

        Private Sub ReadSegmentFiles()
            Dim br As BinaryReader
            Dim lastSection As LinkRecord = Nothing
            Dim imgType As ImageType = ImageType.Unknown
            ' Get the file details for the passed file.
            Me._activeSegmentFilePath = Me._segmentFilePath
            Dim baseName As String = Path.GetFileNameWithoutExtension(Me._activeSegmentFilePath)
            Dim dirName As String = Path.GetDirectoryName(Me._activeSegmentFilePath)
            Dim fileExt As String = Path.GetExtension(Me._activeSegmentFilePath).ToLowerInvariant
            Select Case fileExt
                Case ".e01", ".ex01"
                    imgType = ImageType.ImageFile
                Case ".l01", ".lx01"
                    imgType = ImageType.LogicalEvidence
            End Select
            Dim segmentNumber As UInt32 = 0
            Dim fileOffset As Int64 = 0
            Dim imageSize As Integer = -1
            Me._blockMap = New List(Of SegmentFileInfo)
            br = New BinaryReader(New FileStream(Me._activeSegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.Read))
            Try
            Do
                If fileOffset = 0 Then
                    ' Read the segment file header
                    Dim fileHeader As EvfV2HeaderData = Me.ReadEvfV2Header(br)
                    segmentNumber = fileHeader.segmentNumber
                    If segmentNumber = 1 Then
                        Me._evfCompressionMethod = fileHeader.compressionMethod
                        Me._setIdentifier = fileHeader.setIdentifier
                    End If
                    ' Position at "file end"
                    br.BaseStream.Seek(-Ex01Stream.LinkRecordSize, SeekOrigin.End)
                    imageSize = -1
                Else
                    If fileOffset <> lastSection.Next Then
                        ' Move to the next link record
                        br.BaseStream.Seek(CLng(lastSection.Next), SeekOrigin.Begin)
                    End If
                End If

                fileOffset = br.BaseStream.Position

                ' Read the section descriptor.
                lastSection = Me.ReadEvfSectionDescriptor(br)

                ' the first section should always be a header section
                If imageSize = -1 Then
                    imageSize = CInt(lastSection.Tag)
                    Select Case imageSize
                        Case 13, 7, 15
                        Case Else
                            Throw New Exception(String.Format("Unexpected link tag '{0}' encountered.", lastSection.Tag))
                    End Select
                End If

                Select Case CInt(lastSection.Tag)
                    Case CInt(LinkTag.DeviceInformation)
                        If Me._deviceInfo.HasData Then
                            br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                            Me._deviceInfo = Me.ReadDeviceInformation(br, lastSection)
                        End If
                    Case CInt(LinkTag.CaseData)
                        If Me._caseInfo.HasData Then
                            br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                            Me._caseInfo = Me.ReadCaseData(br, lastSection)
                        End If
                    Case CInt(LinkTag.SectorTable)
                        br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                        Dim tableHeader As New TableHeaderData
                        tableHeader = Me.ReadEvfTableHeader(br)
                        Dim si As New SegmentFileInfo
                        ' The table entries start at the current position.
                        si.SegmentFileOffset = CULng(br.BaseStream.Position)
                        si.SegmentFilePath = Me._activeSegmentFilePath
                        Dim intBlockCount As Integer = Me._blockMap.Count
                        If intBlockCount = 0 Then
                            si.BlockStart = 0
                            si.BlockEnd = tableHeader.numberOfEntries - 1UL
                        Else
                            si.BlockStart = Me._blockMap(Me._blockMap.Count - 1).BlockEnd + 1UL
                            si.BlockEnd = Me._blockMap(Me._blockMap.Count - 1).BlockEnd + tableHeader.numberOfEntries
                        End If
                        Me._blockMap.Add(si)

                    Case CInt(LinkTag.MD5Data)
                        br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                        Me._md5Hash = Me.ReadMD5Data(br)

                    Case CInt(LinkTag.SHA1Data)
                        br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                        Me._sha1Hash = Me.ReadSHA1Data(br)

                    Case CInt(LinkTag.SHA256Data)
                        br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                        Me._sha256Hash = br.ReadBytes(32)

                    Case CInt(LinkTag.SHA512Data)
                        br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                        Me._sha512Hash = br.ReadBytes(64)

                    Case CInt(LinkTag.LEF2Type32)
                        br.BaseStream.Seek(CLng(fileOffset - lastSection.DataSize), SeekOrigin.Begin)
                        Me._linksAndAccessesData = Me.ReadLEF2LinksAndAccesses(br, lastSection)
                        Me.CalculateFileAndFolderOffsets()
                        Me.CalculateFileIndexes()

                    Case 0
                        If lastSection.RecordSize = 0 AndAlso lastSection.DataSize = 0 AndAlso fileOffset >= LinkRecordSize Then
                            lastSection.Next = CULng(fileOffset - LinkRecordSize)
                        End If

                    Case CInt(LinkTag.SectorData), CInt(LinkTag.ErrorTable), CInt(LinkTag.SessionTable),
                        CInt(LinkTag.IncrementData), CInt(LinkTag.RestartData), CInt(LinkTag.EncryptionKeys),
                        CInt(LinkTag.MemoryExtentsTable), CInt(LinkTag.NextRecord), CInt(LinkTag.FinalInfo),
                        CInt(LinkTag.Done), CInt(LinkTag.AnalyticalData), CInt(LinkTag.LEF2Type33),
                        CInt(LinkTag.LEF2Type34), CInt(LinkTag.LEF2Type35)

                    Case Else
                        Throw New Exception(String.Format("Unexpected link tag '{0}' encountered.", lastSection.Tag))
                End Select

                If lastSection.Next = 0 AndAlso imageSize = LinkTag.NextRecord Then
                    br.Close()
                    fileOffset = 0
                    Me._activeSegmentFilePath = Path.Combine(dirName, baseName & GetEVF2Extension(CInt(segmentNumber) + 1, imgType))
                    Try
                        br = New BinaryReader(New FileStream(Me._activeSegmentFilePath, FileMode.Open, FileAccess.Read, FileShare.Read))
                    Catch ex As FileNotFoundException
                        Throw New FileNotFoundException(ex.Message)
                    End Try
                End If
                If lastSection.Next = 0 AndAlso (imageSize = LinkTag.Done OrElse imageSize = LinkTag.IncrementData) Then Exit Do
            Loop
            Finally
                br.Close()
            End Try

            ' calculate the number of bytes on the final block...
            If Me._deviceInfo.DriveType = DeviceInfoDriveType.LogicalEvidence Then
                ' As there is currently no method of determining the correct length for stream read operations
                ' for a "Logical Evidence" image, calculate such that the remainder is always excluded.
                Me._blockSize = Me._caseInfo.SectorsPerBlock * Me._deviceInfo.BytesPerSector
                Me._lastBlockSize = Me._blockSize
                Me._finalBlockNumber = CLng(Me._blockMap(Me._blockMap.Count - 1).BlockEnd)
                Me._streamLengthEvf = (Me._finalBlockNumber + 1) * Me._blockSize
            ElseIf Me._blockMap.Count > 0 AndAlso Me._blockMap(Me._blockMap.Count - 1).BlockEnd + 1 <> Me._caseInfo.TotalBlocks Then
                ' DO WE HAVE A PARTIAL ACQUISITION ?
                Me._isPartial = True
                Me._blockSize = Me._caseInfo.SectorsPerBlock * Me._deviceInfo.BytesPerSector
                Me._lastBlockSize = Me._blockSize

                Me._finalBlockNumber = CLng(Me._blockMap(Me._blockMap.Count - 1).BlockEnd)
                Me._streamLengthEvf = (Me._finalBlockNumber + 1) * Me._blockSize
            Else
                ' NORMAL SIZED SET FOUND - read total length from record data
                Me._streamLengthEvf = Me._deviceInfo.TotalSectors * Me._deviceInfo.BytesPerSector
                Me._blockSize = Me._caseInfo.SectorsPerBlock * Me._deviceInfo.BytesPerSector
                Me._lastBlockSize = CInt((Me._deviceInfo.TotalSectors Mod Me._caseInfo.SectorsPerBlock) * Me._deviceInfo.BytesPerSector)
                If Me._lastBlockSize = 0 Then
                    Me._lastBlockSize = Me._blockSize
                End If
                Me._finalBlockNumber = Me._caseInfo.TotalBlocks - 1
            End If

            Me._baseStream = New FileStream(Me._segmentFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

            ' Initiate stream read access
            Me._streamPosition = 0
            Me._activeBlockOffset = 0
            Me._currentBlockIndex = 0
            Me._activeBlockNumber = 0
            Me.ReadChunk()
            Me._disposed = False
        End Sub

        Private Function ReadEvfV2Header(ByVal br As BinaryReader) As EvfV2HeaderData
            With ReadEvfV2Header
                .signature = br.ReadUInt64

                ' check if a valid file has been passed...
                Select Case .signature
                    Case Ex01Stream.FileSignatureEVF2, Ex01Stream.FileSignatureLEF2
                    Case Else
                        Throw New Exception(String.Format("Invalid file signature found in '{0}'", Me._activeSegmentFilePath))
                End Select
                .majorVersion = br.ReadByte
                .minorVersion = br.ReadByte
                If .majorVersion <> 2 Then
                    Throw New Exception(String.Format("Invalid file signature found in '{0}'", Me._activeSegmentFilePath))
                End If

                ' Read Compression Method
                .compressionMethod = br.ReadUInt16
                ' Only zlib-compressed (0x0001) segment files are accepted.
                If .compressionMethod <> &H1 Then
                    Throw New Exception(String.Format("Invalid file signature found in '{0}'", Me._activeSegmentFilePath))
                End If

                ' Read SegmentNumber
                .segmentNumber = br.ReadUInt32

                ' Read setIdentifier
                .setIdentifier = br.ReadBytes(16)

            End With
        End Function

        Private Function ReadEvf2FileHeader(ByVal br As BinaryReader) As UInt32
            Dim intFileNumber As UInt32

            ' Check if a valid file has been passed...
            Dim signature As Int64 = br.ReadInt64
            Select Case signature
                Case Ex01Stream.FileSignatureEVF2, Ex01Stream.FileSignatureLEF2
                Case Else
                    Throw New Exception(String.Format("Invalid file signature found in '{0}'", Me._activeSegmentFilePath))
            End Select
            br.ReadBytes(4)         ' Padding (4 bytes)
            intFileNumber = br.ReadUInt32
            Return intFileNumber

        End Function

        Private Function ReadEvfSectionDescriptor(ByVal br As BinaryReader) As LinkRecord
            With ReadEvfSectionDescriptor
                .Tag = br.ReadUInt32
                .Flags = br.ReadUInt32
                If (.Flags And LinkRecordFlagBits.ENCRYPTED) <> 0 Then
                    Throw New Exception(String.Format("Invalid Section Flags (encrypted) in '{0}'", Me._activeSegmentFilePath))
                End If
                .Next = br.ReadUInt64
                .DataSize = br.ReadUInt64
                .RecordSize = br.ReadUInt32
                .PadSize = br.ReadUInt32
                .MD5Hash = New Byte(15) {}
                For intLoop As Integer = 0 To 15
                    .MD5Hash(intLoop) = br.ReadByte
                Next
                .ReservedNull = New UInt32(2) {}
                For intLoop As Integer = 0 To 2
                    .ReservedNull(intLoop) = br.ReadUInt32
                Next
                .Adler32 = br.ReadUInt32
            End With
        End Function

        Private Function ReadDeviceInformation(ByVal br As BinaryReader, ByVal section As LinkRecord) As DeviceInfo
            With ReadDeviceInformation
                .HasData = True
                ' Device information is stored as zlib compressed data
                Dim imageFileData As [Byte]() = ZLib.Decompress(Me.ReadAvailableBytes(br, CLng(section.DataSize)), 10240)

                ' The data is read as Unicode where it matches Unicode patterns, otherwise with code page 1252
                Dim oblist As New EvfStreamUtils.FileObjectList
                Try
                    oblist = EvfStreamUtils.ReadFileObjectBasedStorage(imageFileData, True, True, 1252)
                Catch ex As Exception
                End Try

                If Not oblist.IsEmpty Then
                    If oblist.FileObjects.Count <> 0 AndAlso
                       oblist.FileObjects(0).RecordFileObjects.Count <> 0 AndAlso
                       oblist.FileObjects(0).RecordFileObjects(0).Values.Count <> 0 Then
                        .HasData = False
                        ' loop through the list of 'fields' identified in the data...
                        For x As Integer = 0 To oblist.FileObjects(0).RecordFileObjects(0).Values.Count - 1

                            Select Case oblist.FileObjects(0).Fields(x)
                                Case "sn"
                                    ' Get SerialNumber...
                                    .SerialNumber = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "md"
                                    ' Get Model...
                                    .Model = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "ts"
                                    ' Get TotalSectors... - "Total Length"
                                    Dim ts As Int64
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int64.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .TotalSectors = ts
                                    End If
                                Case "ps"
                                    ' Get HPASectors...
                                    Dim ts As Int64
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int64.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .HPASectors = ts
                                    End If
                                Case "gs"
                                    ' Get DCOSectors...
                                    Dim ts As Int64
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int64.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .DCOSectors = ts
                                    End If
                                Case "av"
                                    ' Get RamSectors...
                                    Dim ts As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .RamSectors = ts
                                    End If
                                Case "nk"
                                    ' Get LogSector...
                                    Dim ts As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .LogSector = ts
                                    End If
                                Case "pid"
                                    ' Get ProcessId...
                                    Dim ts As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .ProcessId = ts
                                    End If
                                Case "dd"
                                    ' Get DriveType..
                                    Select Case oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                        Case "removable"
                                            .DriveType = DeviceInfoDriveType.Removable
                                        Case "fixed"
                                            .DriveType = DeviceInfoDriveType.Fixed
                                        Case "cdrom"
                                            .DriveType = DeviceInfoDriveType.CDROM
                                        Case "ramdisk"
                                            .DriveType = DeviceInfoDriveType.RAMDisk
                                        Case "palm"
                                            .DriveType = DeviceInfoDriveType.Palm
                                        Case "devdisk"
                                            .DriveType = DeviceInfoDriveType.LogicalEvidence
                                        Case "memory"
                                            .DriveType = DeviceInfoDriveType.Memory
                                        Case "detachable"
                                            .DriveType = DeviceInfoDriveType.Detachable
                                    End Select
                                Case "lb"
                                    ' Get Label..
                                    .Label = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "pt"
                                    ' Get IsPhysical...
                                    If oblist.FileObjects(0).RecordFileObjects(0).Values(x) = "Yes" Then
                                        .IsPhysical = True
                                    Else
                                        .IsPhysical = False
                                    End If
                                Case "ls"
                                    ' bytes per sector
                                    Dim ts As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), ts)
                                    If blnSuccess AndAlso ts > 0 Then
                                        .BytesPerSector = ts
                                    End If
                            End Select

                        Next
                    End If
                End If
            End With
        End Function

        Private Function ReadCaseData(ByVal br As BinaryReader, ByVal section As LinkRecord) As CaseInfo
            With ReadCaseData
                .HasData = True
                ' Case data is stored as zlib compressed data
                Dim imageFileData As [Byte]() = ZLib.Decompress(Me.ReadAvailableBytes(br, CLng(section.DataSize)), 10240)

                ' The data is read as Unicode where it matches Unicode patterns, otherwise with code page 1252
                Dim oblist As New EvfStreamUtils.FileObjectList
                Try
                    oblist = EvfStreamUtils.ReadFileObjectBasedStorage(imageFileData, True, True, 1252)
                Catch ex As Exception
                End Try

                If Not oblist.IsEmpty Then
                    If oblist.FileObjects.Count <> 0 AndAlso
                       oblist.FileObjects(0).RecordFileObjects.Count <> 0 AndAlso
                       oblist.FileObjects(0).RecordFileObjects(0).Values.Count <> 0 Then
                        .HasData = False
                        ' loop through the list of 'fields' identified in the data...
                        For x As Integer = 0 To oblist.FileObjects(0).RecordFileObjects(0).Values.Count - 1

                            Select Case oblist.FileObjects(0).Fields(x)
                                Case "cn"
                                    ' Get CaseNumber...
                                    .CaseNumber = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "en"
                                    ' Get EvidenceNumber...
                                    .EvidenceNumber = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "nm"
                                    ' Get Name..
                                    .Name = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "ex"
                                    ' Get Examiner..
                                    .Examiner = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "nt"
                                    ' Get Notes..
                                    .Notes = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "av"
                                    ' Get AppVersion..
                                    .AppVersion = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "ov"
                                    ' Get OSVersion..
                                    .OSVersion = oblist.FileObjects(0).RecordFileObjects(0).Values(x)
                                Case "tt"
                                    ' Get TargetTime...
                                    Dim tm As Int64
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int64.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        .TargetTime = DateConverter.FromUnixSeconds(tm)
                                    End If
                                Case "at"
                                    ' Get ActualTime...
                                    Dim tm As Int64
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int64.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        .ActualTime = DateConverter.FromUnixSeconds(tm)
                                    End If
                                Case "tb"
                                    ' Get TotalBlocks...
                                    Dim tm As Int64
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int64.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        .TotalBlocks = tm
                                    End If
                                Case "ct"
                                    ' Get CompressionType...
                                    Dim tm As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        .CompressionType = tm
                                    End If
                                Case "sc"
                                    ' Get SectorsPerBlock...
                                    Dim tm As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        .SectorsPerBlock = tm
                                    End If
                                Case "gr"
                                    ' Get Granularity...
                                    Dim tm As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        .Granularity = tm
                                    End If
                                Case "wb"
                                    ' Get WriteBlocker...
                                    Dim tm As Int32
                                    Dim blnSuccess As Boolean
                                    blnSuccess = Int32.TryParse(oblist.FileObjects(0).RecordFileObjects(0).Values(x), tm)
                                    If blnSuccess AndAlso tm > 0 Then
                                        Select Case tm
                                            Case 1
                                                .WriteBlocker = CaseDataWriteBlocker.FastBloc
                                            Case 2
                                                .WriteBlocker = CaseDataWriteBlocker.Tableau
                                        End Select
                                    End If
                            End Select

                        Next
                    End If
                End If
            End With
        End Function

        Private Function ReadLEF2LinksAndAccesses(ByVal br As BinaryReader, ByVal section As LinkRecord) As List(Of LEF2LinkAndAccessData)
            Dim fieldIndex As Integer
            Dim fieldValue As String
            Dim parts As String()
            Dim entries As New List(Of LEF2LinkAndAccessData)
            Dim oblist As New EvfStreamUtils.FileObjectList
            Try
                oblist = EvfStreamUtils.ReadFileObjectBasedStorage(New SubStream(br.BaseStream, br.BaseStream.Position, CInt(section.DataSize - section.PadSize) - 4), CInt(section.DataSize - section.PadSize) - 4, True, True, 1252)
            Catch ex As Exception
            End Try

            If oblist.IsEmpty Then Return Nothing

            If oblist.FileObjects.Count = 5 AndAlso oblist.FileObjects(4).Tag = "KEY_ENTRIES" Then
                For x As Integer = 0 To oblist.FileObjects(4).RecordFileObjects.Count - 1
                    Dim entry As New LEF2LinkAndAccessData

                    fieldIndex = oblist.FileObjects(4).Fields.FindIndex(Function(field) field = "nk")
                    If fieldIndex >= 0 Then
                        fieldValue = oblist.FileObjects(4).RecordFileObjects(x).Values(fieldIndex)
                        Long.TryParse(fieldValue, entry.ExtentsSize)
                    End If

                    fieldIndex = oblist.FileObjects(4).Fields.FindIndex(Function(field) field = "KEY_ITEM_TYPE")
                    If fieldIndex >= 0 Then
                        fieldValue = oblist.FileObjects(4).RecordFileObjects(x).Values(fieldIndex)
                        parts = fieldValue.Split(" "c)
                        If parts.Length = 1 Then
                            entry.ItemType = CInt(fieldValue)
                        ElseIf parts.Length = 3 Then
                            entry.ItemType = CInt(parts(0))
                            entry.ItemOffset = Convert.ToInt64(parts(1), 16)
                            entry.ItemSize = Convert.ToInt64(parts(2), 16)
                        End If
                    End If

                    fieldIndex = oblist.FileObjects(4).Fields.FindIndex(Function(field) field = "KEY_NAME")
                    If fieldIndex >= 0 Then
                        fieldValue = oblist.FileObjects(4).RecordFileObjects(x).Values(fieldIndex)
                        entry.Name = fieldValue
                    End If

                    entry.ParentFolderItemCount = oblist.FileObjects(4).RecordFileObjects(x).IndexValue2.Value

                    fieldIndex = oblist.FileObjects(4).Fields.FindIndex(Function(field) field = "palm")
                    If fieldIndex >= 0 Then
                        fieldValue = oblist.FileObjects(4).RecordFileObjects(x).Values(fieldIndex)
                        If fieldValue = "Yes" Then
                            entry.IsFlagged = True
                        End If
                    End If

                    fieldIndex = oblist.FileObjects(4).Fields.FindIndex(Function(field) field = "KEY_EXTENTS_OFFSET")
                    If fieldIndex >= 0 Then
                        fieldValue = oblist.FileObjects(4).RecordFileObjects(x).Values(fieldIndex)
                        If Not String.IsNullOrEmpty(fieldValue) Then
                            Dim extentsOffset As Long
                            Long.TryParse(fieldValue, extentsOffset)
                            entry.ExtentsOffset = extentsOffset
                        End If
                    End If

                    fieldIndex = oblist.FileObjects(4).Fields.FindIndex(Function(field) field = "KEY_FLAGS")
                    If fieldIndex >= 0 Then
                        fieldValue = oblist.FileObjects(4).RecordFileObjects(x).Values(fieldIndex)
                        If Not String.IsNullOrEmpty(fieldValue) Then
                            Dim itemFlags As UInt64
                            UInt64.TryParse(fieldValue, itemFlags)
                            entry.ItemFlags = itemFlags
                        End If
                    End If

                    entries.Add(entry)
                Next
            End If
            Return entries
        End Function

        Private Function ReadMD5Data(ByVal br As BinaryReader) As Byte()
            Return br.ReadBytes(16)
        End Function

        Private Function ReadSHA1Data(ByVal br As BinaryReader) As Byte()
            Return br.ReadBytes(20)
        End Function

        Private Function ReadAvailableBytes(ByVal br As BinaryReader, ByVal size As Long) As Byte()
            Dim remaining As Long = Math.Max(0L, br.BaseStream.Length - br.BaseStream.Position)
            Return br.ReadBytes(CInt(Math.Min(size, remaining)))
        End Function

        Private Function ReadEvfTableHeader(ByVal br As BinaryReader) As TableHeaderData
            With ReadEvfTableHeader
                .tableBaseOffset = br.ReadUInt64
                .numberOfEntries = br.ReadUInt32
                .padding1 = br.ReadUInt32
                .tableHeaderCheckSum = br.ReadUInt32
                br.BaseStream.Seek(12, SeekOrigin.Current)
            End With
        End Function

        Private Function ReadEvfTableEntry(ByVal br As BinaryReader) As TableEntryData
            With ReadEvfTableEntry
                .chunkOffset = br.ReadUInt64
                .chunkSize = br.ReadUInt32
                .checkSum = br.ReadUInt32
            End With
        End Function

        Private Sub ReadChunk()
            Me._activeBlockData = Nothing
            Dim blockData() As Byte

            ' Translate the persisted offset
            Dim lngFileOffsetEvf As Long = (Me._activeBlockNumber - CLng(Me._blockMap(Me._currentBlockIndex).BlockStart)) * 16 + CLng(Me._blockMap(Me._currentBlockIndex).SegmentFileOffset)

            Dim br As New BinaryReader(Me._baseStream)
            br.BaseStream.Seek(lngFileOffsetEvf, SeekOrigin.Begin)

            Dim tableEntry As TableEntryData = Me.ReadEvfTableEntry(br)

            If (tableEntry.checkSum And &H4UL) <> 0 Then
                ' Data is not stored - the block is filled with the 8 bytes held in the chunk offset
                Dim newSize As Int32
                If Me._activeBlockNumber <> Me._finalBlockNumber Then
                    newSize = Me._blockSize
                Else
                    newSize = Me._lastBlockSize
                End If
                ReDim blockData(newSize - 1)
                Dim tmpBytes As Byte() = System.BitConverter.GetBytes(tableEntry.chunkOffset)
                For intLoop As Integer = 0 To newSize - 1 Step 8
                    System.Buffer.BlockCopy(tmpBytes, 0, blockData, intLoop, Math.Min(8, newSize - intLoop))
                Next
                Me._activeBlockData = blockData
            Else
                Dim newSize As Long
                If (tableEntry.checkSum And &H2UL) <> 0 Then
                    newSize = tableEntry.chunkSize - 4
                Else
                    newSize = tableEntry.chunkSize
                End If
                br.BaseStream.Seek(CLng(tableEntry.chunkOffset), SeekOrigin.Begin)
                blockData = Me.ReadAvailableBytes(br, newSize)
                If (tableEntry.checkSum And &H1UL) <> 0 Then
                    If newSize = Me._blockSize Then
                        ' as the data amount in the block is 'blocksize' (either actual blocksize or remainder as blocksize) then don't uncompress...
                        Me._activeBlockData = blockData
                    Else
                        If Me._activeBlockNumber <> Me._finalBlockNumber Then
                            Me._activeBlockData = ZLib.Decompress(blockData, Me._blockSize)
                        Else
                            If newSize = Me._lastBlockSize Then
                                ' as the data amount in the block is 'remaindersize' then don't uncompress...
                                Me._activeBlockData = blockData
                            Else
                                Me._activeBlockData = ZLib.Decompress(blockData, Me._lastBlockSize)
                            End If
                        End If
                    End If
                Else
                    Me._activeBlockData = blockData
                End If
            End If

        End Sub

#Region "EX01 Specific Methods"

        Private Sub CalculateFileAndFolderOffsets()
            If Me._linksAndAccessesData Is Nothing OrElse Me._linksAndAccessesData.Count = 0 Then Exit Sub
            For x As Integer = 0 To Me._linksAndAccessesData.Count - 1
                Dim lef2lnak As LEF2LinkAndAccessData = Me._linksAndAccessesData(x)
                If lef2lnak.ExtentsOffset.HasValue Then
                    Dim extentsOffset As Long = Me._linksAndAccessesData(x).ExtentsOffset.Value
                    Dim ownerIndex As Integer = Me._linksAndAccessesData.FindIndex(Function(item) item.ItemOffset = extentsOffset)
                    If ownerIndex >= 0 Then
                        Dim owner As LEF2LinkAndAccessData = Me._linksAndAccessesData(ownerIndex)
                        If owner.ChildIndexes Is Nothing Then
                            owner.ChildIndexes = New List(Of Integer)
                        End If
                        owner.ChildIndexes.Add(x)
                        Me._linksAndAccessesData(ownerIndex) = owner
                    End If
                End If
            Next
        End Sub

        Private Sub CalculateFileIndexes()
            If Me._linksAndAccessesData Is Nothing OrElse Me._linksAndAccessesData.Count = 0 Then Exit Sub
            Dim folderId As Integer = 0
            Dim index As Integer = folderId + 1
            For x As Integer = 0 To Me._linksAndAccessesData(folderId).ParentFolderItemCount - 1
                If index >= Me._linksAndAccessesData.Count Then Exit For
                ApplyFolderItemIndex(folderId, index)
            Next
        End Sub

        Private Sub ApplyFolderItemIndex(ByVal folderId As Integer, ByRef index As Integer)
            ' Each pending entry holds a folder index and the number of its items still to be assigned.
            Dim pending As New Stack(Of Integer())
            pending.Push(New Integer() {folderId, 1})
            Do While pending.Count > 0
                Dim current As Integer() = pending.Peek()
                If current(1) <= 0 Then
                    pending.Pop()
                    Continue Do
                End If
                current(1) -= 1
                If index < 0 OrElse index >= Me._linksAndAccessesData.Count Then Exit Sub
                Dim lef2lnak As LEF2LinkAndAccessData = Me._linksAndAccessesData(index)
                lef2lnak.ParentFolderIndex = current(0)
                Me._linksAndAccessesData(index) = lef2lnak
                Dim itemIndex As Integer = index
                index += 1
                pending.Push(New Integer() {itemIndex, Me._linksAndAccessesData(itemIndex).ParentFolderItemCount})
            Loop
        End Sub

#End Region

#End Region

    End Class

End Namespace
