Imports System.IO
Imports RENLAVO.Utilities.Compression

Namespace DiscUtils

    Public Class EvfStream
        Inherits Stream

#Region "Constants"

        ''' <summary>
        ''' E-01 File signature | E V F 0x09 0x0D 0x0A 0xFF 0x00
        ''' </summary>
        Public Const FileSignatureEVF As Long = &HFF0A0D09465645L

        ''' <summary>
        ''' L-01 File signature | L V F 0x09 0x0D 0x0A 0xFF 0x00
        ''' </summary>
        Public Const FileSignatureLVF As Long = &HFF0A0D0946564CL

#End Region

#Region "Structures"

        ''' <summary>
        ''' Represents an EVF file section.
        ''' </summary>
        Public Structure EvfSection
            Public Name As String
            Public NextOffset As Long
            Public Length As Long
        End Structure

#End Region

#Region "Enumerations"

        ''' <summary>
        ''' Represents the type of an EVF section.
        ''' </summary>
        Public Enum EvfSectionType As Integer

            ''' <summary>
            ''' The section type is unknown.
            ''' </summary>
            Unknown = 0

            ''' <summary>
            ''' An ASCII zlib compressed header section.
            ''' </summary>
            Header = 1

            ''' <summary>
            ''' A UTF16-LE zlib compressed header section.
            ''' </summary>
            Header2 = 2

            ''' <summary>
            ''' A volume section.
            ''' </summary>
            Volume = 3

            ''' <summary>
            ''' A disk section.
            ''' </summary>
            Disk = 4

            ''' <summary>
            ''' A sectors section.
            ''' </summary>
            Sectors = 5

            ''' <summary>
            ''' A table section.
            ''' </summary>
            Table = 6

            ''' <summary>
            ''' A table2 section.
            ''' </summary>
            Table2 = 7

            ''' <summary>
            ''' A next section.
            ''' </summary>
            [Next] = 8

            ''' <summary>
            ''' A hash section.
            ''' </summary>
            Hash = 9

            ''' <summary>
            ''' A digest section.
            ''' </summary>
            Digest = 10

            ''' <summary>
            ''' An zlib compressed ASCII expert witness compression standard (EWF-X) header section.
            ''' </summary>
            XDescription = 11

            ''' <summary>
            ''' An zlib compressed ASCII expert witness compression standard (EWF-X) hash section.
            ''' </summary>
            XHash = 12

            ''' <summary>
            ''' An ltree section.
            ''' </summary>
            Ltree = 13

            ''' <summary>
            ''' A data section.
            ''' </summary>
            Data = 14

            ''' <summary>
            ''' An ltypes section.
            ''' </summary>
            Ltypes = 15

            ''' <summary>
            ''' A map section.
            ''' </summary>
            Map = 16

            ''' <summary>
            ''' An incomplete section.
            ''' </summary>
            Incomplete = 17

            ''' <summary>
            ''' A done section.
            ''' </summary>
            Done = 18

            ''' <summary>
            ''' An error2 section, listing the sectors that could not be read.
            ''' </summary>
            Error2 = 19
        End Enum

        ''' <summary>
        ''' Represents the type of the image.
        ''' </summary>
        Public Enum ImageType As Integer

            ''' <summary>
            ''' The image type is unknown.
            ''' </summary>
            Unknown = 0

            ''' <summary>
            ''' The image type is expert witness compression format (E01).
            ''' </summary>
            ExpertWitness = 1

            ''' <summary>
            ''' The image type is SMART format (S01).
            ''' </summary>
            Smart = 2

            ''' <summary>
            ''' The image type is logical evidence file format (L01).
            ''' </summary>
            LogicalEvidence = 3

        End Enum

#End Region

#Region "Private Structures"

        ''' <summary>
        ''' Contains information about an entry of the ltree section.
        ''' </summary>
        Private Structure LtreeEntry
            Public Size As Long
            Public ExtentCount As Integer
            Public ExtentOffset As Long
            Public ExtentSize As Long
            Public Name As String
            Public ChildCount As Integer
            Public IsMarked As Boolean
            Public Flags As Nullable(Of ULong)
            Public LinkedOffset As Nullable(Of Long)
            Public ParentIndex As Nullable(Of Integer)
            Public LinkedIndices As List(Of Integer)

        End Structure

        ''' <summary>
        ''' Contains information about a table section.
        ''' </summary>
        Private Structure TableHeader

            ''' <summary>
            ''' The number of entries in the table.
            ''' </summary>
            Dim EntryCount As Integer

            ''' <summary>
            ''' The base offset of the table entries.
            ''' </summary>
            Dim BaseOffset As Long

        End Structure

        ''' <summary>
        ''' Contains information about a case.
        ''' </summary>
        Private Structure CaseHeaderInfo

            ''' <summary>
            ''' Indicates if the header section still has to be read.
            ''' </summary>
            Dim Pending As Boolean

            ''' <summary>
            ''' The description of the case.
            ''' </summary>
            Dim Description As String

            ''' <summary>
            ''' The number of the case.
            ''' </summary>
            Dim CaseNumber As String

            ''' <summary>
            ''' The evidence number.
            ''' </summary>
            Dim EvidenceNumber As String

            ''' <summary>
            ''' The name of the examiner.
            ''' </summary>
            Dim Examiner As String

            ''' <summary>
            ''' The notes associated with the case.
            ''' </summary>
            Dim Notes As String

            ''' <summary>
            ''' The version of the acquisition software.
            ''' </summary>
            Dim AcquisitionVersion As String

            ''' <summary>
            ''' The version of the operating system used for acquisition.
            ''' </summary>
            Dim OSVersion As String

            ''' <summary>
            ''' The date of the acquisition.
            ''' </summary>
            Dim DateAcquired As DateTime

            ''' <summary>
            ''' The date of the system.
            ''' </summary>
            Dim DateSystem As DateTime

            ''' <summary>
            ''' The hash of the password.
            ''' </summary>
            Dim PasswordHash As String

            ''' <summary>
            ''' The type of compression that is used.
            ''' </summary>
            Dim Compression As String

            ''' <summary>
            ''' The model of the disk.
            ''' </summary>
            Dim Model As String

            ''' <summary>
            ''' The serial number of the disk.
            ''' </summary>
            Dim SerialNumber As String

            ''' <summary>
            ''' The device label of the disk.
            ''' </summary>
            Dim DeviceLabel As String

            ''' <summary>
            ''' The process identifier.
            ''' </summary>
            Dim ProcessId As String

            ''' <summary>
            ''' The TimeZone plugin.
            ''' </summary>
            Dim TimeZonePlugin As String

            ''' <summary>
            ''' The OS plugin.
            ''' </summary>
            Dim OSPlugin As String

            Public Function IsPending() As Boolean
                Return Me.Pending
            End Function

            Public Sub SetPending(ByVal value As Boolean)
                Me.Pending = value
            End Sub

        End Structure

        ''' <summary>
        ''' Contains information about a chunk.
        ''' </summary>
        Private Structure TableLocation

            ''' <summary>
            ''' The name of the segment file.
            ''' </summary>
            Dim SegmentPath As String

            ''' <summary>
            ''' Absolute offset in segment file.
            ''' </summary>
            Dim EntriesOffset As Long

            ''' <summary>
            ''' Offset to the end of the data area.
            ''' </summary>
            Dim DataEnd As Long

            ''' <summary>
            ''' Last chunk of the segment file.
            ''' </summary>
            Dim LastChunk As Integer

            ''' <summary>
            ''' First chunk of the segment file.
            ''' </summary>
            Dim FirstChunk As Integer

            ''' <summary>
            ''' Base offset.
            ''' </summary>
            Dim BaseOffset As Long

        End Structure

        ''' <summary>
        ''' Contains information about a volume or disk geometry.
        ''' </summary>
        Private Structure VolumeSectionInfo

            ''' <summary>
            ''' Indicates if the volume or disk section still has to be read.
            ''' </summary>
            Dim Pending As Boolean

            ''' <summary>
            ''' The media type.
            ''' </summary>
            Dim MediaType As Integer

            ''' <summary>
            ''' The total number of chunks.
            ''' </summary>
            Dim ChunkCount As Integer

            ''' <summary>
            ''' The number of sectors per chunk.
            ''' </summary>
            Dim SectorsPerChunk As Integer

            ''' <summary>
            ''' The number of bytes per sector.
            ''' </summary>
            Dim BytesPerSector As Integer

            ''' <summary>
            ''' The total number of sectors.
            ''' </summary>
            Dim SectorCount As Long

            ''' <summary>
            ''' The cylinder count.
            ''' </summary>
            Dim CylinderCount As Integer

            ''' <summary>
            ''' The head count.
            ''' </summary>
            Dim HeadCount As Integer

            ''' <summary>
            ''' The sector count.
            ''' </summary>
            Dim SectorsPerTrack As Integer

            ''' <summary>
            ''' The error granularity.
            ''' </summary>
            Dim ErrorGranularity As Integer

            ''' <summary>
            ''' A compression level value.
            ''' </summary>
            Dim CompressionLevel As Integer

            ''' <summary>
            ''' The set identifier.
            ''' </summary>
            Dim SetIdentifier As Integer

            ''' <summary>
            ''' The GUID.
            ''' </summary>
            Dim SetGuid As System.Guid

            ''' <summary>
            ''' Indicates if the image is a physical disk.
            ''' </summary>
            Dim IsPhysicalDisk As Boolean

            Public Function IsPending() As Boolean
                Return Me.Pending
            End Function

            Public Sub SetPending(ByVal value As Boolean)
                Me.Pending = value

            End Sub

        End Structure

#End Region

#Region "Private Member Variables"

        ''' <summary>
        ''' A stream containing the current segment file being processed.
        ''' </summary>
        Private segmentStream As Stream

        ''' <summary>
        ''' The collection of locations of the segment files.
        ''' </summary>
        Private tableLocations As List(Of TableLocation)

        ''' <summary>
        ''' The full path to the first segment file.
        ''' </summary>
        Private firstSegmentPath As String = String.Empty

        ''' <summary>
        ''' The path to the last segment file.
        ''' </summary>
        Private currentSegmentPath As String = String.Empty

        ''' <summary>
        ''' The length of the full stream.
        ''' </summary>
        Private streamLength As Long = 0

        ''' <summary>
        ''' The base of the current chunk.
        ''' </summary>
        Private chunkBase As Long = 0

        ''' <summary>
        ''' The offset within the current chunk.
        ''' </summary>
        Private chunkOffset As Integer = 0

        ''' <summary>
        ''' The current chunk number.
        ''' </summary>
        Private currentChunk As Integer = 0

        ''' <summary>
        ''' The current segment file index.
        ''' </summary>
        Private currentTable As Integer = 0

        ''' <summary>
        ''' The current chunk in buffer.
        ''' </summary>
        Private chunkBuffer As Byte() = Nothing

        ''' <summary>
        ''' The current chunk size.
        ''' </summary>
        Private fullChunkSize As Integer = 0

        ''' <summary>
        ''' The last chunk size.
        ''' </summary>
        Private lastChunkSize As Integer = 0

        ''' <summary>
        ''' The last chunk number.
        ''' </summary>
        Private lastChunkNumber As Integer = 0

        ''' <summary>
        ''' Indicates if the segment files are compressed.
        ''' </summary>
        Private isCompressed As Boolean = False

        ''' <summary>
        ''' Indicates if the evidence is partial.
        ''' </summary>
        Private isPartial As Boolean = False

        ''' <summary>
        ''' Indicates if the instance is disposed.
        ''' </summary>
        Private isDisposed As Boolean

        ''' <summary>
        ''' The optional ltree section link to files associated with the data source.
        ''' </summary>
        Private ltreeEntries As List(Of LtreeEntry) = Nothing

        ''' <summary>
        ''' The code page used to read ANSI text.
        ''' </summary>
        Private codePage As Integer = 1252
#End Region

#Region "Private Member Variables - Header Sections"

        Private caseInfo As CaseHeaderInfo = Nothing

        Private volumeInfo As VolumeSectionInfo = Nothing

        Private md5Bytes As Byte() = Nothing

        Private sha1Bytes As Byte() = Nothing

        Private xDescriptionText As String = String.Empty

#End Region

#Region "Constructors and destructor"

        ''' <summary>
        ''' Initializes a new instance of the EvfStream class.
        ''' </summary>
        ''' <param name="segmentFilePath">The path to the segment file.</param>
        Public Sub New(ByVal segmentFilePath As String)
            If String.IsNullOrEmpty(segmentFilePath) Then Throw New ArgumentException("Segment file is empty.", segmentFilePath)
            If Not File.Exists(segmentFilePath) Then Throw New FileNotFoundException("Segment file does not exist: " & segmentFilePath)
            firstSegmentPath = segmentFilePath
            caseInfo.SetPending(True)
            volumeInfo.SetPending(True)
            ReadSegmentFiles()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If Not Me.isDisposed Then
                If disposing Then
                    If Me.segmentStream IsNot Nothing Then
                        Me.segmentStream.Dispose()
                    End If
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property ProcessId() As String
            Get
                Return Me.caseInfo.ProcessId
            End Get
        End Property

        Public ReadOnly Property DeviceLabel() As String
            Get
                Return Me.caseInfo.DeviceLabel
            End Get
        End Property

        Public ReadOnly Property SerialNumber() As String
            Get
                Return Me.caseInfo.SerialNumber
            End Get
        End Property

        Public ReadOnly Property Model() As String
            Get
                Return Me.caseInfo.Model
            End Get
        End Property

        Public ReadOnly Property CaseNumber() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.CaseNumber) Then
                    Return caseInfo.CaseNumber.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property ChunkSize() As Long
            Get
                Return Me.fullChunkSize
            End Get
        End Property

        Public ReadOnly Property ChunkCount() As Long
            Get
                Return Me.tableLocations(Me.tableLocations.Count - 1).LastChunk + 1
            End Get
        End Property

        Public ReadOnly Property Examiner() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.Examiner) Then
                    Return caseInfo.Examiner.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property EvidenceNumber() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.EvidenceNumber) Then
                    Return caseInfo.EvidenceNumber.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property UniqueDescription() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.Description) Then
                    Return caseInfo.Description.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property DateAcquired() As DateTime
            Get
                Return caseInfo.DateAcquired
            End Get
        End Property

        Public ReadOnly Property DateSystem() As DateTime
            Get
                Return caseInfo.DateSystem
            End Get
        End Property

        Public ReadOnly Property Notes() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.Notes) Then
                    Return caseInfo.Notes.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property AcquisitionVersion() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.AcquisitionVersion) Then
                    Return caseInfo.AcquisitionVersion.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property OSVersion() As String
            Get
                If Not String.IsNullOrEmpty(caseInfo.OSVersion) Then
                    Return caseInfo.OSVersion.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property MD5Hash() As String
            Get
                If md5Bytes IsNot Nothing AndAlso Not IsAllZero(md5Bytes) Then
                    Return BitConverter.ToString(md5Bytes)
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property SHA1Hash() As String
            Get
                If sha1Bytes IsNot Nothing AndAlso Not IsAllZero(sha1Bytes) Then
                    Return BitConverter.ToString(sha1Bytes)
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property Compressed() As Boolean
            Get
                Return Me.isCompressed
            End Get
        End Property

        Public ReadOnly Property SectorsPerChunk() As Integer
            Get
                Return Me.volumeInfo.SectorsPerChunk
            End Get
        End Property

        Public ReadOnly Property BytesPerSector() As Integer
            Get
                Return Me.volumeInfo.BytesPerSector
            End Get
        End Property

        Public ReadOnly Property IsPhysicalDisk() As Boolean
            Get
                Return Me.volumeInfo.IsPhysicalDisk
            End Get
        End Property

        Public ReadOnly Property TotalSectors() As Long
            Get
                Return Me.volumeInfo.SectorCount
            End Get
        End Property

        Public ReadOnly Property TotalChunks() As Integer
            Get
                Return Me.volumeInfo.ChunkCount
            End Get
        End Property

        Public ReadOnly Property Guid As String
            Get
                Return ChrW(&H22) & Me.volumeInfo.SetGuid.ToString() & ChrW(&H22)
            End Get
        End Property

        Public ReadOnly Property PasswordHash As String
            Get
                Return Me.caseInfo.PasswordHash
            End Get
        End Property

        Public ReadOnly Property Compression As String
            Get
                Return Me.caseInfo.Compression
            End Get
        End Property

        Public ReadOnly Property XDescription() As String
            Get
                If Not String.IsNullOrEmpty(Me.xDescriptionText) Then
                    Return Me.xDescriptionText.Trim()
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property IsPartialAcquisition() As Boolean
            Get
                Return Me.isPartial
            End Get
        End Property

        Public ReadOnly Property IsLogicalEvidence() As Boolean
            Get
                If Me.volumeInfo.MediaType = 14 Then Return True
                Return False
            End Get
        End Property

#End Region

#Region "Implemented Properties"

        Public Overrides ReadOnly Property CanRead() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanSeek() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanWrite() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub Flush()

        End Sub

        Public Overrides ReadOnly Property Length() As Long
            Get
                Return streamLength
            End Get
        End Property

        Public Overrides Property Position() As Long
            Get
                Return chunkBase + chunkOffset
            End Get
            Set(value As Long)
                Seek(value, SeekOrigin.Begin)
            End Set
        End Property

#End Region

#Region "Implemented Methods"

        Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
            Dim lhsOffset As Integer = offset
            Dim lhsCount As Integer = count
            Dim lhsBytes As Integer = 0
            Dim lhsReadFromChunkStart As Boolean = True

            If buffer Is Nothing Then Throw New ArgumentNullException() Else If offset + count > buffer.Length Then Throw New ArgumentException() Else If (offset < 0 Or count < 0) Then Throw New ArgumentOutOfRangeException()
            If count = 0 OrElse Me.chunkBase + Me.chunkOffset >= Me.streamLength Then
                Return 0
            End If

            Dim lhsChunkOffset As Integer = Me.chunkOffset

            Do
                Dim lhsBytesToRead As Integer = Me.chunkBuffer.Length
                Dim lhsCurrentChunkSize As Integer
                If Me.currentChunk = Me.lastChunkNumber Then
                    lhsCurrentChunkSize = Me.lastChunkSize
                Else
                    lhsCurrentChunkSize = Me.fullChunkSize
                End If

                If lhsReadFromChunkStart AndAlso lhsBytesToRead > (lhsCurrentChunkSize - lhsChunkOffset) Then
                    lhsBytesToRead = lhsCurrentChunkSize - lhsChunkOffset
                End If
                If lhsBytesToRead > lhsCount Then
                    lhsBytesToRead = lhsCount
                End If

                Array.Copy(Me.chunkBuffer, lhsChunkOffset, buffer, lhsOffset, lhsBytesToRead)

                lhsBytes += lhsBytesToRead
                lhsOffset += lhsBytesToRead

                If (lhsChunkOffset + lhsBytesToRead) < lhsCurrentChunkSize Then
                    Me.chunkOffset += lhsBytesToRead
                Else
                    Me.chunkBase += (lhsChunkOffset + lhsBytesToRead)
                    Me.chunkOffset = 0
                End If

                lhsCount -= lhsBytesToRead

                If (((lhsCount = 0) And (Me.chunkOffset > 0)) OrElse (Me.currentChunk = Me.lastChunkNumber)) Then
                    Exit Do
                End If

                If lhsReadFromChunkStart Then
                    lhsChunkOffset = 0
                    lhsReadFromChunkStart = False
                End If

                Me.currentChunk += 1
                Me.chunkBuffer = Nothing

                If (Me.currentChunk < Me.tableLocations(Me.currentTable).FirstChunk Or Me.currentChunk > Me.tableLocations(Me.currentTable).LastChunk) Then
                    Me.currentTable += 1
                    If Not Me.tableLocations(Me.currentTable - 1).SegmentPath = Me.tableLocations(Me.currentTable).SegmentPath Then
                        Me.segmentStream.Dispose()
                        Me.segmentStream = Nothing
                        Me.segmentStream = New FileStream(Me.tableLocations(Me.currentTable).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    End If
                End If
                ReadCurrentChunk()
            Loop While lhsCount <> 0

            Return lhsBytes

        End Function

        Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
            Dim lhsPosition As Long
            Select Case origin
                Case SeekOrigin.Begin
                    lhsPosition = offset
                Case SeekOrigin.Current
                    lhsPosition = Me.chunkBase + Me.chunkOffset + offset
                Case SeekOrigin.End
                    lhsPosition = Me.streamLength + offset
                Case Else

            End Select

            If (lhsPosition < 0) Then Throw New IOException("An attempt was made to move the position before the beginning of the stream.")

            Dim lhsChunkNumber As Integer = CInt(lhsPosition \ Me.fullChunkSize)
            Dim lhsChunkOffset As Integer = CInt(lhsPosition Mod Me.fullChunkSize)

            If (lhsPosition >= Me.streamLength) Then
                lhsChunkOffset += ((lhsChunkNumber - Me.lastChunkNumber) * Me.fullChunkSize)
                lhsChunkNumber = Me.lastChunkNumber
            End If

            If lhsChunkNumber = Me.currentChunk Then
                Dim lhsBase As Long = CLng(Me.currentChunk) * CLng(Me.fullChunkSize)
                If Me.chunkBase <> lhsBase Then
                    Me.chunkBase = lhsBase
                End If
                Me.chunkOffset = lhsChunkOffset
                Seek = Me.chunkBase + Me.chunkOffset
            Else
                For i As Integer = 0 To Me.tableLocations.Count - 1

                    If lhsChunkNumber >= Me.tableLocations(i).FirstChunk AndAlso lhsChunkNumber <= Me.tableLocations(i).LastChunk Then
                        If (Not i = Me.currentTable AndAlso Not Me.tableLocations(i).SegmentPath = Me.tableLocations(Me.currentTable).SegmentPath) Then
                            Me.segmentStream.Dispose()
                            Me.segmentStream = Nothing
                            Me.segmentStream = New FileStream(Me.tableLocations(i).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        End If
                        Me.currentTable = i
                        Me.currentChunk = lhsChunkNumber
                        ReadCurrentChunk()
                        Me.chunkBase = CLng(Me.currentChunk) * CLng(Me.fullChunkSize)
                        Me.chunkOffset = lhsChunkOffset
                        Exit For
                    End If
                Next
                Seek = Me.chunkBase + Me.chunkOffset
            End If
            Return Seek
        End Function

        Public Overrides Sub SetLength(value As Long)

        End Sub

        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)

        End Sub

#End Region

#Region "Methods"

        Public Function ReadChunk(ByVal chunkNumber As Integer) As Byte()
            If chunkNumber = Me.currentChunk Then
                Dim lhsCurrentChunkSize As Integer
                If Me.currentChunk = Me.lastChunkNumber Then
                    lhsCurrentChunkSize = Me.lastChunkSize
                Else
                    lhsCurrentChunkSize = Me.fullChunkSize
                End If
                Me.chunkBase = CLng(Me.currentChunk) * CLng(Me.fullChunkSize)
                Me.chunkOffset = lhsCurrentChunkSize
                Return Me.chunkBuffer

            Else
                For i As Integer = 0 To Me.tableLocations.Count - 1

                    If chunkNumber >= Me.tableLocations(i).FirstChunk AndAlso chunkNumber <= Me.tableLocations(i).LastChunk Then
                        If (Not i = Me.currentTable AndAlso Not Me.tableLocations(i).SegmentPath = Me.tableLocations(Me.currentTable).SegmentPath) Then
                            Me.segmentStream.Dispose()
                            Me.segmentStream = Nothing
                            Me.segmentStream = New FileStream(Me.tableLocations(i).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        End If
                        Me.currentTable = i
                        Me.currentChunk = chunkNumber
                        ReadCurrentChunk()
                        Dim lhsCurrentChunkSize As Integer
                        If Me.currentChunk = Me.lastChunkNumber Then
                            lhsCurrentChunkSize = Me.lastChunkSize
                        Else
                            lhsCurrentChunkSize = Me.fullChunkSize
                        End If
                        Me.chunkBase = CLng(Me.currentChunk) * CLng(Me.fullChunkSize)
                        Me.chunkOffset = lhsCurrentChunkSize
                        Exit For
                    End If
                Next
                Return Me.chunkBuffer
            End If
        End Function

        ''' <summary>
        ''' Retrieves the index of the file in the LVF.
        ''' </summary>
        ''' <param name="offset">The offset of the data.</param>
        ''' <returns>The index of the file in the collection of files.</returns>
        Public Function GetLVFFileIndex(ByVal offset As Long) As List(Of Integer)
            If Me.ltreeEntries Is Nothing OrElse Me.ltreeEntries.Count = 0 Then
                Return Nothing
            End If
            Dim lhsIndices As New List(Of Integer)
            For i As Integer = 0 To Me.ltreeEntries.Count - 1
                If Me.ltreeEntries(i).ExtentCount <> 0 Then
                    If offset >= Me.ltreeEntries(i).ExtentOffset AndAlso offset < (Me.ltreeEntries(i).ExtentOffset + Me.ltreeEntries(i).ExtentSize) Then
                        lhsIndices.Add(i)
                    Else
                        If Me.ltreeEntries(i).Flags IsNot Nothing Then
                            Dim lhsFlagsMask As ULong? = Me.ltreeEntries(i).Flags And &H4000000UL
                            If lhsFlagsMask <> 0 Then
                                Dim lhsStartIsBeforeOrEqual As Boolean? = offset >= Me.ltreeEntries(i).LinkedOffset
                                Dim lhsIsBetween As Boolean? = lhsStartIsBeforeOrEqual AndAlso offset < (Me.ltreeEntries(i).LinkedOffset + Me.ltreeEntries(i).Size)
                                If lhsIsBetween Then
                                    lhsIndices.Add(i)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            If lhsIndices.Count > 0 Then Return lhsIndices Else Return Nothing
        End Function

        ''' <summary>
        ''' Retrieves the path to the file in the LFV.
        ''' </summary>
        ''' <param name="index">The index of the file in the collection of files.</param>
        ''' <returns>The file path.</returns>
        Public Function GetLVFFilePath(ByVal index As Integer) As String
            If Me.ltreeEntries Is Nothing OrElse Me.ltreeEntries.Count = 0 Then
                Return Nothing
            ElseIf index < 0 OrElse index > Me.ltreeEntries.Count - 1 Then
                Return String.Empty
            End If
            Dim lhsEntry As LtreeEntry = Me.ltreeEntries(index)
            Dim lhsPaths As New List(Of String)
            lhsPaths.Add(lhsEntry.Name)
            While lhsEntry.ParentIndex.HasValue
                lhsEntry = Me.ltreeEntries(lhsEntry.ParentIndex.Value)
                lhsPaths.Add(lhsEntry.Name)
            End While
            lhsPaths.Reverse()
            Return Path.Combine(lhsPaths.ToArray)
        End Function

        ''' <summary>
        ''' Retrieves the file offset within the file in the LVF.
        ''' </summary>
        ''' <param name="index">The index of the file in the collection of files.</param>
        ''' <returns>The file offset.</returns>
        Public Function GetLVFFileOffset(ByVal index As Integer, ByVal offset As Long) As Long
            If Me.ltreeEntries Is Nothing OrElse Me.ltreeEntries.Count = 0 Then
                Return -1
            ElseIf index < 0 OrElse index > Me.ltreeEntries.Count - 1 Then
                Return -1
            ElseIf Me.ltreeEntries(index).LinkedOffset IsNot Nothing Then
                Return offset - CLng(Me.ltreeEntries(index).LinkedOffset)
            Else
                Return offset - Me.ltreeEntries(index).ExtentOffset
            End If
        End Function

        ''' <summary>
        ''' Indicates whether the specific entry is deleted in the LVF.
        ''' </summary>
        ''' <param name="index">The index of the file in the collection of files.</param>
        ''' <returns>A boolean value indicating whether the specific entry is deleted in the LVF.</returns>
        Public Function IsLVFFileDeleted(ByVal index As Integer) As Boolean
            If Me.ltreeEntries Is Nothing OrElse Me.ltreeEntries.Count = 0 Then
                Return False
            ElseIf index < 0 OrElse index > Me.ltreeEntries.Count - 1 Then
                Return False
            End If
            Dim lhsFlagsMask As ULong? = Me.ltreeEntries(index).Flags And &H80UL
            Return lhsFlagsMask.GetValueOrDefault() <> 0UL
        End Function

        ''' <summary>
        ''' Gets the EVF extension for the specified segment file.
        ''' </summary>
        ''' <param name="segmentNumber">The number of the segment file.</param>
        ''' <param name="imageType">The type of the image.</param>
        ''' <returns>The E01-extension of the segment file.</returns>
        Public Shared Function GetEVFExtension(ByVal segmentNumber As Integer, ByVal imageType As ImageType) As String
            Dim lhsExt As String = String.Empty
            Dim EF As Integer = 69
            Dim E As String = "E"
            Dim F As String = "F"
            Dim S As String = "S"
            Select Case imageType
                Case ImageType.Smart
                    E = "S"
                    EF = 83
                Case ImageType.LogicalEvidence
                    E = "L"
                    EF = 76
            End Select
            Select Case segmentNumber
                Case 1 To 99
                    '<Name>.E01 to .E99
                    lhsExt = "." & E & segmentNumber.ToString("00")
                Case 100 To 775
                    '<Name>.EAA to .EZZ, then .FAA and onward
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 100) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 776 To 1451
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 776) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 1452 To 2127
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 1452) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 2128 To 2803
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 2128) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 2804 To 3479
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 2804) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 3480 To 4155
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 3480) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 4156 To 4831
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 4156) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 4832 To 5507
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 4832) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 5508 To 6183
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 5508) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S
                Case 6184 To 6859
                    E = System.Convert.ToChar((segmentNumber - 100) \ 676 + EF)
                    F = System.Convert.ToChar(((segmentNumber - 6184) \ 26) + 65)
                    S = System.Convert.ToChar(((segmentNumber - 100) Mod 26) + 65)
                    lhsExt = "." & E & F & S

            End Select

            Return lhsExt

        End Function

        ''' <summary>
        ''' Retrieves a EVFSectionType from the specified string representing a section name.
        ''' </summary>
        ''' <param name="sectionName">The name of the section.</param>
        ''' <returns>The type of the section.</returns>
        Public Shared Function GetEvfSectionType(ByVal sectionName As String) As EvfSectionType
            Dim lhsLowercaseSectionName As String = sectionName.ToLowerInvariant
            Select Case lhsLowercaseSectionName
                Case "header"
                    Return EvfSectionType.Header
                Case "header2"
                    Return EvfSectionType.Header2
                Case "volume"
                    Return EvfSectionType.Volume
                Case "disk"
                    Return EvfSectionType.Disk
                Case "sectors"
                    Return EvfSectionType.Sectors
                Case "table"
                    Return EvfSectionType.Table
                Case "table2"
                    Return EvfSectionType.Table2
                Case "next"
                    Return EvfSectionType.Next
                Case "hash"
                    Return EvfSectionType.Hash
                Case "digest"
                    Return EvfSectionType.Digest
                Case "xdescription"
                    Return EvfSectionType.XDescription
                Case "xhash"
                    Return EvfSectionType.XHash
                Case "ltree"
                    Return EvfSectionType.Ltree
                Case "data"
                    Return EvfSectionType.Data
                Case "ltypes"
                    Return EvfSectionType.Ltypes
                Case "map"
                    Return EvfSectionType.Map
                Case "incomplete"
                    Return EvfSectionType.Incomplete
                Case "done"
                    Return EvfSectionType.Done
                Case "error2"
                    Return EvfSectionType.Error2
                Case Else
                    Return EvfSectionType.Unknown
            End Select
        End Function

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Retrieves information about every segment file.
        ''' </summary>
        Private Sub ReadSegmentFiles()
            Dim lhsReader As BinaryReader
            Dim lhsSection As New EvfSection()
            Dim lhsNextSectionOffset As Long

            Dim lhsChunkData As New TableLocation
            Dim lhsHasHeader2 As Boolean = False
            Dim lhsHasTable2 As Boolean = False

            Dim lhsImageType As ImageType = ImageType.Unknown

            currentSegmentPath = firstSegmentPath

            Dim lhsSegmentFileName As String = Path.GetFileNameWithoutExtension(currentSegmentPath)
            Dim lhsSegmentDir As String = Path.GetDirectoryName(currentSegmentPath)
            Dim lhsSegmentExtension As String = Path.GetExtension(currentSegmentPath).ToLowerInvariant
            Select Case lhsSegmentExtension
                Case ".e01"
                    lhsImageType = ImageType.ExpertWitness
                Case ".s01"
                    lhsImageType = ImageType.Smart
                Case ".l01"
                    lhsImageType = ImageType.LogicalEvidence
            End Select

            Dim lhsSegmentNumber As Integer = 0

            Me.tableLocations = New List(Of TableLocation)
            Dim firstIteration As Boolean = False
            lhsReader = New BinaryReader(New FileStream(currentSegmentPath, FileMode.Open, FileAccess.Read, FileShare.Read))
            Dim lhsSectionType As EvfSectionType = EvfSectionType.Unknown

            Try
            Do
                lhsNextSectionOffset = lhsReader.BaseStream.Position

                If lhsNextSectionOffset = 0 Then
                    lhsSegmentNumber = ReadFileHeader(lhsReader)
                ElseIf Not lhsNextSectionOffset = lhsSection.NextOffset Then
                    lhsReader.BaseStream.Seek(lhsSection.NextOffset, SeekOrigin.Begin)
                End If

                lhsNextSectionOffset = lhsReader.BaseStream.Position

                lhsSection = ReadSectionHeader(lhsReader)

                lhsSectionType = GetEvfSectionType(lhsSection.Name)

                Select Case lhsSectionType
                    Case EvfSectionType.Header
                        If caseInfo.IsPending() AndAlso Not lhsHasHeader2 Then
                            caseInfo = ReadHeaderSection(lhsReader, lhsSection.Length)
                        End If
                        Exit Select
                    Case EvfSectionType.Header2
                        lhsHasHeader2 = True
                        If caseInfo.IsPending() Then
                            caseInfo = ReadHeader2Section(lhsReader, lhsSection.Length)
                        End If
                        Exit Select

                    Case EvfSectionType.Volume
                        If volumeInfo.IsPending() Then
                            volumeInfo = ReadVolumeSection(lhsReader, lhsSectionType)
                        End If
                        Exit Select

                    Case EvfSectionType.Disk
                        If volumeInfo.IsPending() Then
                            volumeInfo = ReadVolumeSection(lhsReader, lhsSectionType)
                        End If
                        Exit Select

                    Case EvfSectionType.Sectors
                        firstIteration = True
                        Exit Select

                    Case EvfSectionType.XDescription
                        Me.xDescriptionText = ReadXDescriptionSection(lhsReader, CInt(lhsSection.Length - 76))
                    Case EvfSectionType.Table, EvfSectionType.Table2
                        If Not (lhsSectionType = EvfSectionType.Table2 AndAlso lhsHasTable2) Then
                            lhsHasTable2 = True
                            Dim header As TableHeader = ReadTableHeader(lhsReader) 'Table Header
                            lhsChunkData = New TableLocation
                            lhsChunkData.EntriesOffset = lhsNextSectionOffset + &H64
                            lhsChunkData.SegmentPath = currentSegmentPath
                            lhsChunkData.BaseOffset = header.BaseOffset 'base offset
                            If firstIteration Then
                                lhsChunkData.DataEnd = lhsNextSectionOffset
                            Else
                                lhsChunkData.DataEnd = lhsNextSectionOffset + lhsSection.Length 'GetStartOfNextSection
                            End If
                            Dim lhsSegmentsNumberOfChunks As Integer = tableLocations.Count
                            If lhsSegmentsNumberOfChunks = 0 Then
                                lhsChunkData.FirstChunk = 0
                                lhsChunkData.LastChunk = header.EntryCount - 1
                            Else
                                lhsChunkData.FirstChunk = tableLocations(tableLocations.Count - 1).LastChunk + 1
                                lhsChunkData.LastChunk = tableLocations(tableLocations.Count - 1).LastChunk + header.EntryCount
                            End If
                            tableLocations.Add(lhsChunkData)
                        End If
                    Case EvfSectionType.Next
                        lhsReader.Close()
                        currentSegmentPath = Path.Combine(lhsSegmentDir, lhsSegmentFileName & GetEVFExtension(lhsSegmentNumber + 1, lhsImageType))
                        Try
                            lhsReader = New BinaryReader(New FileStream(currentSegmentPath, FileMode.Open, FileAccess.Read, FileShare.Read))
                        Catch ex As FileNotFoundException
                            Throw New FileNotFoundException(ex.Message)
                        End Try
                        lhsSection.NextOffset = 0
                    Case EvfSectionType.Hash
                        md5Bytes = ReadHashSection(lhsReader)

                    Case EvfSectionType.Digest
                        sha1Bytes = ReadDigestSection(lhsReader)

                    Case EvfSectionType.XHash
                        ReadXHashSection(lhsReader)

                    Case EvfSectionType.Ltree
                        ltreeEntries = ReadLtreeSection(lhsReader, lhsSection.Length)
                        LinkLtreeEntries()
                        BuildLtreeHierarchy()
                    Case EvfSectionType.Data
                        Exit Select
                End Select

            Loop Until lhsSectionType = EvfSectionType.Done OrElse lhsSectionType = EvfSectionType.Incomplete

            Finally
                lhsReader.Close()
            End Try

            If (caseInfo.Compression = "DEFAULT" OrElse caseInfo.Compression = "Deflate") Then
                isCompressed = True
            Else
                isCompressed = False
            End If

            If volumeInfo.MediaType = 14 Then 'logical evidence
                fullChunkSize = volumeInfo.SectorsPerChunk * volumeInfo.BytesPerSector
                Dim offset As Long = (tableLocations(tableLocations.Count - 1).LastChunk - tableLocations(tableLocations.Count - 1).FirstChunk) * 4 + tableLocations(tableLocations.Count - 1).EntriesOffset
                Dim lhsLength As Long
                Dim reader As New BinaryReader(New FileStream(tableLocations(tableLocations.Count - 1).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.Read))
                Using reader
                    reader.BaseStream.Seek(offset, SeekOrigin.Begin)
                    lhsLength = reader.ReadInt32
                    reader.Close()
                End Using
                Dim lhsIsCompressed As Boolean = (lhsLength >> 31) <> 0
                If lhsIsCompressed = False Then
                    Dim lhsSectorEnd2 As Long = (lhsLength And &H7FFFFFFF) + tableLocations(tableLocations.Count - 1).BaseOffset
                    lastChunkSize = CInt(tableLocations(tableLocations.Count - 1).DataEnd - lhsSectorEnd2 - 4)
                Else
                    lastChunkSize = fullChunkSize
                End If
                lastChunkNumber = tableLocations(tableLocations.Count - 1).LastChunk
                streamLength = (CLng(lastChunkNumber) * fullChunkSize) + lastChunkSize
            ElseIf tableLocations.Count > 0 AndAlso (tableLocations(tableLocations.Count - 1).LastChunk + 1) <> volumeInfo.ChunkCount Then
                isPartial = True
                fullChunkSize = volumeInfo.SectorsPerChunk * volumeInfo.BytesPerSector
                lastChunkSize = fullChunkSize
                lastChunkNumber = tableLocations(tableLocations.Count - 1).LastChunk
                streamLength = CLng(lastChunkNumber + 1) * fullChunkSize
            Else
                streamLength = volumeInfo.SectorCount * volumeInfo.BytesPerSector
                fullChunkSize = volumeInfo.SectorsPerChunk * volumeInfo.BytesPerSector
                lastChunkSize = CInt(volumeInfo.SectorCount Mod volumeInfo.SectorsPerChunk) * volumeInfo.BytesPerSector
                If lastChunkSize = 0 Then lastChunkSize = fullChunkSize
                lastChunkNumber = volumeInfo.ChunkCount - 1
            End If

            segmentStream = New FileStream(firstSegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            chunkBase = 0
            chunkOffset = 0
            currentTable = 0
            currentChunk = 0
            ReadCurrentChunk()
            isDisposed = False

        End Sub

        Private Function ReadFileHeader(ByVal reader As BinaryReader) As UInt16
            Dim lhsNumber As UInt16

            Dim lhsChar As Long = reader.ReadInt64
            If lhsChar <> EvfStream.FileSignatureEVF AndAlso lhsChar <> EvfStream.FileSignatureLVF Then Throw New Exception(String.Format("{0}: Invalid file signature.", currentSegmentPath))

            reader.ReadByte() 'Fields Start
            lhsNumber = reader.ReadUInt16() 'Segment Number
            reader.ReadUInt16() 'Fields End
            Return lhsNumber
        End Function

        Private Function ReadSectionHeader(ByVal reader As BinaryReader) As EvfSection
            Dim lhsSection As New EvfSection()
            Dim lhsChars As String = New String(reader.ReadChars(16))
            If Not String.IsNullOrEmpty(lhsChars) Then
                lhsSection.Name = lhsChars.TrimEnd(ChrW(0)).ToLowerInvariant()
            End If
            lhsSection.NextOffset = reader.ReadInt64
            lhsSection.Length = reader.ReadInt64
            reader.BaseStream.Seek(44, SeekOrigin.Current) 'Padding, All 0
            Return lhsSection
        End Function

        Private Function ReadTableHeader(ByVal br As BinaryReader) As TableHeader
            Dim header As TableHeader
            header.EntryCount = br.ReadInt32
            br.BaseStream.Seek(4, SeekOrigin.Current)
            header.BaseOffset = br.ReadInt64
            Return header
        End Function

        ''' <summary>
        ''' Retrieves the information from a volume or disk section.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        ''' <param name="type">The type of the section to be read, i.e. Volume or Disk.</param>
        Private Function ReadVolumeSection(ByVal reader As BinaryReader, ByVal type As EvfSectionType) As VolumeSectionInfo
            Dim volume As New VolumeSectionInfo

            volume.SetPending(False)
            volume.MediaType = reader.ReadInt32() 'media type
            volume.ChunkCount = reader.ReadInt32() 'number of chunks
            volume.SectorsPerChunk = reader.ReadInt32() 'number of sectors per chunk
            volume.BytesPerSector = reader.ReadInt32() 'number of bytes per sector
            volume.SectorCount = reader.ReadInt64() 'number of sectors
            volume.CylinderCount = reader.ReadInt32() 'cylinder count
            volume.HeadCount = reader.ReadInt32() 'head count
            volume.SectorsPerTrack = reader.ReadInt32() 'sector count
            volume.ErrorGranularity = reader.ReadInt32() 'error granularity
            reader.BaseStream.Seek(12, SeekOrigin.Current) 'Skip 12 bytes unknown
            volume.CompressionLevel = reader.ReadInt32() 'compression level
            volume.SetIdentifier = reader.ReadInt32()
            reader.BaseStream.Seek(4, SeekOrigin.Current) 'Skip 4 bytes unknown
            volume.SetGuid = New System.Guid(reader.ReadBytes(16)) 'GUID
            If type = EvfSectionType.Volume Then
                volume.IsPhysicalDisk = False
            Else 'always physicaldisk in Disk Section
                volume.IsPhysicalDisk = True
            End If

            Return volume
        End Function

        ''' <summary>
        ''' Retrieves information from the header section.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        Private Function ReadHeaderSection(ByVal reader As BinaryReader, ByVal sizeDataBlock As Long) As CaseHeaderInfo
            Dim namesFromFields As New CaseHeaderInfo
            namesFromFields.SetPending(True)

            Dim lhsZlibData() As Byte = ZLib.Decompress(ReadAvailableBytes(reader, sizeDataBlock - 76), 10240)
            Dim lhsList As New EvfStreamUtils.FileObjectList
            Try
                lhsList = EvfStreamUtils.ReadFileObjectBasedStorage(lhsZlibData, False, False, codePage)
            Catch ex As Exception
                'ignore
            End Try

            If lhsList.IsEmpty Then Return namesFromFields

            If lhsList.FileObjects.Count = 0 OrElse lhsList.FileObjects(0).RecordFileObjects.Count = 0 OrElse lhsList.FileObjects(0).RecordFileObjects(0).Values.Count = 0 Then Return namesFromFields

            namesFromFields.SetPending(False)

            For i As Integer = 0 To lhsList.FileObjects(0).RecordFileObjects(0).Values.Count - 1
                Dim lhsName As String = lhsList.FileObjects(0).Fields(i)
                Select Case lhsName
                    Case "a"
                        namesFromFields.Description = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "c"
                        namesFromFields.CaseNumber = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "n"
                        namesFromFields.EvidenceNumber = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "e"
                        namesFromFields.Examiner = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "t"
                        namesFromFields.Notes = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "av"
                        namesFromFields.AcquisitionVersion = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "ov"
                        namesFromFields.OSVersion = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "m"
                        Dim lhsValue As String = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                        If String.IsNullOrEmpty(lhsValue) Then Continue For
                        If lhsValue.Contains(" ") Then
                            namesFromFields.DateAcquired = ParseDate(lhsValue)
                        Else
                            Dim timeInSeconds As Long
                            Long.TryParse(lhsList.FileObjects(0).RecordFileObjects(0).Values(i), timeInSeconds)
                            If timeInSeconds > 0 Then
                                namesFromFields.DateAcquired = DateConverter.FromUnixSeconds(timeInSeconds)
                            End If
                        End If
                    Case "u"
                        Dim lhsValue As String = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                        If String.IsNullOrEmpty(lhsValue) Then Continue For
                        If lhsValue.Contains(" ") Then
                            namesFromFields.DateSystem = ParseDate(lhsValue)
                        Else
                            Dim timeInSeconds As Long
                            Long.TryParse(lhsList.FileObjects(0).RecordFileObjects(0).Values(i), timeInSeconds)
                            If timeInSeconds > 0 Then
                                namesFromFields.DateSystem = DateConverter.FromUnixSeconds(timeInSeconds)
                            End If
                        End If

                    Case "compressiontype"
                        namesFromFields.Compression = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "p"
                        namesFromFields.PasswordHash = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                End Select
            Next
            Return namesFromFields

        End Function

        ''' <summary>
        ''' Retrieves information from the header2 section.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        Private Function ReadHeader2Section(ByVal reader As BinaryReader, ByVal sizeDataBlock As Long) As CaseHeaderInfo
            Dim namesFromFields As New CaseHeaderInfo
            namesFromFields.SetPending(True)

            Dim lhsZlibData() As Byte = ZLib.Decompress(ReadAvailableBytes(reader, sizeDataBlock - 76), 10240)
            Dim lhsList As New EvfStreamUtils.FileObjectList
            Try
                lhsList = EvfStreamUtils.ReadFileObjectBasedStorage(lhsZlibData, True, True, 1252)
            Catch ex As Exception
                'ignore
            End Try

            If lhsList.IsEmpty Then Return namesFromFields

            If lhsList.FileObjects.Count = 0 OrElse lhsList.FileObjects(0).RecordFileObjects.Count = 0 OrElse lhsList.FileObjects(0).RecordFileObjects(0).Values.Count = 0 Then Return namesFromFields

            namesFromFields.SetPending(False)

            For i As Integer = 0 To lhsList.FileObjects(0).RecordFileObjects(0).Values.Count - 1
                Dim lhsName As String = lhsList.FileObjects(0).Fields(i)
                Select Case lhsName
                    Case "a" 'description
                        namesFromFields.Description = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "c" 'case_number
                        namesFromFields.CaseNumber = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "n" 'evidence_number
                        namesFromFields.EvidenceNumber = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "e" 'examiner
                        namesFromFields.Examiner = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "t" 'notes
                        namesFromFields.Notes = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "av" 'acquiry_software_version
                        namesFromFields.AcquisitionVersion = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "ov" 'acquiry_operating_system
                        namesFromFields.OSVersion = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "m" 'date_acquired
                        Dim timeInSeconds As Long
                        Long.TryParse(lhsList.FileObjects(0).RecordFileObjects(0).Values(i), timeInSeconds)
                        If timeInSeconds > 0 Then
                            namesFromFields.DateAcquired = DateConverter.FromUnixSeconds(timeInSeconds)
                        End If
                    Case "u" 'system_date
                        Dim timeInSeconds As Long
                        Long.TryParse(lhsList.FileObjects(0).RecordFileObjects(0).Values(i), timeInSeconds)
                        If timeInSeconds > 0 Then
                            namesFromFields.DateSystem = DateConverter.FromUnixSeconds(timeInSeconds)
                        End If
                    Case "md"
                        namesFromFields.Model = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "sn"
                        namesFromFields.SerialNumber = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "l"
                        namesFromFields.DeviceLabel = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "p"
                        namesFromFields.PasswordHash = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "pid"
                        namesFromFields.ProcessId = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "os_plugin"
                        namesFromFields.OSPlugin = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)
                    Case "timezone_plugin"
                        namesFromFields.TimeZonePlugin = lhsList.FileObjects(0).RecordFileObjects(0).Values(i)

                End Select
            Next
            Return namesFromFields

        End Function

        ''' <summary>
        ''' Parses the value representing a date into a DateTime structure.
        ''' </summary>
        ''' <param name="value">The value representing a date.</param>
        ''' <returns>A DateTime structure or DateTime.MinValue if the value is invalid.</returns>
        Private Function ParseDate(ByVal value As String) As DateTime
            If String.IsNullOrEmpty(value) Then Return DateTime.MinValue
            If String.Equals(value, "000-00-00 00:00:00") Then Return DateTime.MinValue

            Dim lhsDateTimeParts As String() = value.Split(New Char() {ChrW(&H20), "-"c, ":"c}, StringSplitOptions.RemoveEmptyEntries)
            Try
                Return New DateTime(CInt(lhsDateTimeParts(0)), CInt(lhsDateTimeParts(1)), CInt(lhsDateTimeParts(2)), CInt(lhsDateTimeParts(3)), CInt(lhsDateTimeParts(4)), CInt(lhsDateTimeParts(5)))
            Catch ex As ArgumentOutOfRangeException
                Return DateTime.MinValue
            Catch ex As InvalidCastException
                Return DateTime.MinValue
            Catch ex As IndexOutOfRangeException
                Return DateTime.MinValue
            End Try

        End Function

        ''' <summary>
        ''' Retrieves information from a hash section.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        Private Function ReadHashSection(ByVal reader As BinaryReader) As Byte()
            Return reader.ReadBytes(16)
        End Function

        ''' <summary>
        ''' Retrieves information from a digest section.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        Private Function ReadDigestSection(ByVal reader As BinaryReader) As Byte()
            reader.BaseStream.Seek(16, SeekOrigin.Current) 'MD5
            Return reader.ReadBytes(20) 'SHA1
        End Function

        ''' <summary>
        ''' Retrieves information of a hash or digest section from a xhash section.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        Private Sub ReadXHashSection(ByVal reader As BinaryReader)
            Dim type As UInt16
            type = reader.ReadUInt16()
            reader.BaseStream.Seek(2, SeekOrigin.Current)
            Select Case type
                Case &H7
                    md5Bytes = reader.ReadBytes(16)

                Case &H8
                    sha1Bytes = reader.ReadBytes(20)

            End Select

        End Sub

        ''' <summary>
        ''' Retrieves the expert witness compression standard (EWF-X) header section from an ASCII string.
        ''' </summary>
        ''' <param name="reader">The stream to read from.</param>
        ''' <param name="size">The number of bytes to read.</param>
        Private Function ReadXDescriptionSection(ByVal reader As BinaryReader, ByVal size As Integer) As String
            Dim lhsCompressedData As Byte() = ReadAvailableBytes(reader, size)
            Dim lhsUncompressedData As String = String.Empty
            Try
                lhsUncompressedData = (BitConverter.ToAnsiString(ZLib.Decompress(lhsCompressedData, 10240), codePage).TrimEnd(ChrW(0)))
            Catch
                Return String.Empty
            End Try
            Return lhsUncompressedData
        End Function

        Private Function ReadLtreeSection(ByVal reader As BinaryReader, ByVal size As Long) As List(Of LtreeEntry)
            Dim entries As New List(Of LtreeEntry)

            '16 bytes unknown
            reader.ReadBytes(16)

            'size of the ltree data
            Dim ltreeDataSize As UInteger = reader.ReadUInt32
            '4 bytes unknown
            reader.ReadBytes(4)
            '4 bytes unknown
            reader.ReadUInt32()
            reader.ReadBytes(20)

            Dim lhsList As New EvfStreamUtils.FileObjectList
            Try
                lhsList = EvfStreamUtils.ReadFileObjectBasedStorage(New SubStream(reader.BaseStream, reader.BaseStream.Position, ltreeDataSize), CInt(ltreeDataSize), False, True, 1252)
            Catch ex As Exception
                'ignore
            End Try

            If lhsList.IsEmpty Then Return Nothing

            If lhsList.FileObjects.Count = 5 AndAlso lhsList.FileObjects(4).Tag = "encase6" Then
                For entryIndex As Integer = 0 To lhsList.FileObjects(4).RecordFileObjects.Count - 1
                    Dim newEntry As New LtreeEntry
                    Dim lhsValue As String
                    Dim lhsIndex As Integer = lhsList.FileObjects(4).Fields.FindIndex(Function(field As String) field = "size")
                    If lhsIndex >= 0 Then
                        lhsValue = lhsList.FileObjects(4).RecordFileObjects(entryIndex).Values(lhsIndex)
                        Long.TryParse(lhsValue, newEntry.Size)
                    End If
                    lhsIndex = lhsList.FileObjects(4).Fields.FindIndex(Function(field As String) field = "extents")
                    If lhsIndex >= 0 Then
                        lhsValue = lhsList.FileObjects(4).RecordFileObjects(entryIndex).Values(lhsIndex)
                        Dim lhsParts As String() = lhsValue.Split(" "c)
                        If lhsParts.Length = 1 Then
                            newEntry.ExtentCount = CInt(lhsValue)
                        ElseIf lhsParts.Length = 3 Then
                            newEntry.ExtentCount = CInt(lhsParts(0))
                            newEntry.ExtentOffset = Convert.ToInt64(lhsParts(1), 16)
                            newEntry.ExtentSize = Convert.ToInt64(lhsParts(2), 16)
                        End If
                    End If
                    lhsIndex = lhsList.FileObjects(4).Fields.FindIndex(Function(field As String) field = "evidence_number")
                    If lhsIndex >= 0 Then
                        lhsValue = lhsList.FileObjects(4).RecordFileObjects(entryIndex).Values(lhsIndex)
                        newEntry.Name = lhsValue
                    End If
                    If String.IsNullOrEmpty(newEntry.Name) Then newEntry.Name = "root"
                    Dim entryRecord As EvfStreamUtils.RecordFileObject = lhsList.FileObjects(4).RecordFileObjects(entryIndex)
                    newEntry.ChildCount = CInt(entryRecord.IndexValue2.Value)
                    lhsIndex = lhsList.FileObjects(4).Fields.FindIndex(Function(field As String) field = "password")
                    If lhsIndex >= 0 Then
                        lhsValue = lhsList.FileObjects(4).RecordFileObjects(entryIndex).Values(lhsIndex)
                        If lhsValue = "yes" Then
                            newEntry.IsMarked = True
                        End If
                    End If
                    lhsIndex = lhsList.FileObjects(4).Fields.FindIndex(Function(field As String) field = "offset")
                    If lhsIndex >= 0 Then
                        lhsValue = lhsList.FileObjects(4).RecordFileObjects(entryIndex).Values(lhsIndex)
                        If Not String.IsNullOrEmpty(lhsValue) Then
                            Dim lhsLongValue As Long
                            Long.TryParse(lhsValue, lhsLongValue)
                            newEntry.LinkedOffset = lhsLongValue
                        End If
                    End If
                    lhsIndex = lhsList.FileObjects(4).Fields.FindIndex(Function(field As String) field = "flags")
                    If lhsIndex >= 0 Then
                        Dim lhsFlagsBinary As ULong
                        lhsValue = lhsList.FileObjects(4).RecordFileObjects(entryIndex).Values(lhsIndex)
                        If Not String.IsNullOrEmpty(lhsValue) Then
                            ULong.TryParse(lhsValue, lhsFlagsBinary)
                            newEntry.Flags = lhsFlagsBinary
                        End If
                    End If
                    entries.Add(newEntry)
                Next entryIndex
            End If
            Return entries
        End Function

        ''' <summary>
        ''' On return, the ltree entries are populated with links.
        ''' </summary>
        Private Sub LinkLtreeEntries()
            If Me.ltreeEntries Is Nothing OrElse Me.ltreeEntries.Count = 0 Then Return
            For indexOfParent As Integer = 0 To ltreeEntries.Count - 1
                If Me.ltreeEntries(indexOfParent).LinkedOffset IsNot Nothing Then
                    Dim offsetToMatch As Long = Me.ltreeEntries(indexOfParent).LinkedOffset.Value
                    Dim indexOfChild As Integer = Me.ltreeEntries.FindIndex(Function(candidate As LtreeEntry) candidate.ExtentOffset = offsetToMatch)
                    If indexOfChild >= 0 Then
                        Dim entry As LtreeEntry = Me.ltreeEntries(indexOfChild)
                        If entry.LinkedIndices Is Nothing Then
                            entry.LinkedIndices = New List(Of Integer)
                        End If
                        entry.LinkedIndices.Add(indexOfParent)
                        Me.ltreeEntries(indexOfChild) = entry
                    End If
                End If
            Next indexOfParent
        End Sub

        ''' <summary>
        ''' Parent-Child indexing needs to be provided.
        ''' </summary>
        Private Sub BuildLtreeHierarchy()
            If Me.ltreeEntries Is Nothing OrElse Me.ltreeEntries.Count = 0 Then Return
            Dim rootIndex As Integer = 0
            Dim nextIndex As Integer = rootIndex + 1
            For child As Integer = 0 To Me.ltreeEntries(rootIndex).ChildCount - 1
                If nextIndex >= Me.ltreeEntries.Count Then Exit For
                SetParentIndices(rootIndex, nextIndex)
            Next child
        End Sub

        Private Sub SetParentIndices(ByVal parentIndex As Integer, ByRef nextIndex As Integer)
            If nextIndex < 0 OrElse nextIndex >= Me.ltreeEntries.Count Then Return
            Dim entry As LtreeEntry = Me.ltreeEntries(nextIndex)
            entry.ParentIndex = parentIndex
            Me.ltreeEntries(nextIndex) = entry
            parentIndex = nextIndex
            nextIndex += 1
            For next_sibling As Integer = 0 To Me.ltreeEntries(parentIndex).ChildCount - 1
                If nextIndex >= Me.ltreeEntries.Count Then Exit For
                SetParentIndices(parentIndex, nextIndex)
            Next next_sibling
        End Sub

        ''' <summary>
        ''' Retrieves the data for the current chunk.
        ''' </summary>
        Private Sub ReadCurrentChunk()
            Dim hasCompressionFlag As Boolean

            Dim prepareNewChunk As Boolean = True
            Me.chunkBuffer = Nothing

            Dim offset As Long = (Me.currentChunk - Me.tableLocations(Me.currentTable).FirstChunk) * 4 + Me.tableLocations(Me.currentTable).EntriesOffset
            Dim lhsLength As Long
            Dim chunk As Byte()
            Dim chunkInfo As Integer
            Dim nextChunkInfo As Integer
            Dim reader As New BinaryReader(Me.segmentStream)

            reader.BaseStream.Seek(offset, SeekOrigin.Begin)
            chunkInfo = reader.ReadInt32
            nextChunkInfo = reader.ReadInt32
            hasCompressionFlag = (chunkInfo >> &H1F) <> 0
            Dim sectorStart As Long = (chunkInfo And &H7FFFFFFF) + Me.tableLocations(Me.currentTable).BaseOffset
            Dim sectorEnd As Long = (nextChunkInfo And &H7FFFFFFF) + Me.tableLocations(Me.currentTable).BaseOffset
            If (Me.currentChunk = Me.tableLocations(Me.currentTable).LastChunk) Then
                'last entry
                lhsLength = tableLocations(currentTable).DataEnd - sectorStart - 4
            Else
                lhsLength = sectorEnd - sectorStart - 4
            End If

            reader.BaseStream.Seek(sectorStart, SeekOrigin.Begin)

            chunk = ReadAvailableBytes(reader, lhsLength)

            If hasCompressionFlag Then
                If hasCompressionFlag = prepareNewChunk Then
                    If lhsLength = Me.fullChunkSize Then
                        Me.chunkBuffer = chunk
                    Else
                        If Not Me.currentChunk = Me.lastChunkNumber Then
                            Me.chunkBuffer = ZLib.Decompress(chunk, fullChunkSize)
                        Else
                            If lhsLength = lastChunkSize Then
                                Me.chunkBuffer = chunk
                            Else
                                Me.chunkBuffer = ZLib.Decompress(chunk, lastChunkSize)
                            End If
                        End If
                    End If
                End If
            Else
                Me.chunkBuffer = chunk

            End If

        End Sub

        Private Shared Function ReadAvailableBytes(ByVal reader As BinaryReader, ByVal count As Long) As Byte()
            Dim lhsAvailable As Long = Math.Max(0L, reader.BaseStream.Length - reader.BaseStream.Position)
            Return reader.ReadBytes(CInt(Math.Min(count, lhsAvailable)))
        End Function

        Private Function IsAllZero(ByVal data As Byte()) As Boolean
            Dim md5_zero As Boolean = True

            For i As Integer = 0 To data.Length - 1
                If Not data(i) = 0 Then
                    md5_zero = False
                    Exit For
                End If
            Next

            Return md5_zero
        End Function

#End Region

    End Class

End Namespace
