Imports System.IO

Namespace Streams

  Public Class Ex01Stream
    Inherits Stream

#Region " Datatypes "

    Public Enum LinkTag As Integer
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

    Public Enum LinkRecordFlagBits As Integer
      ''' <summary>
      ''' 1 = The link record has an MD5 hash property.
      ''' </summary>
      MD5HASHED = &H1

      ''' <summary>
      ''' 2 = The data in stream is encrypted.
      ''' </summary>
      ENCRYPTED = &H2
    End Enum

    Public Enum CaseDataWriteBlocker As Integer
      Unknown = 0
      FastBloc = 1
      Tableau = 2
    End Enum

    Public Enum DeviceInfoDriveType As Integer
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

    Public Structure LinkRecord
      Dim Tag As UInt32  ' 4 bytes
      Dim Flags As UInt32 ' 4 bytes
      Dim [Next] As UInt64 ' 8 bytes
      Dim DataSize As UInt64 ' 8 bytes
      Dim RecordSize As UInt32 ' 4 bytes
      Dim PadSize As UInt32 ' 4 bytes
      Dim MD5Hash() As Byte ' 16 bytes
      Dim ReservedNull() As UInt32 ' 12 bytes
      Dim Adler32 As UInt32 ' 4 bytes
    End Structure

    Private Structure CaseData2
      Dim Populated As Boolean
      Dim CaseNumber2 As String
      Dim EvidenceNumber2 As String
      Dim Name2 As String
      Dim Examiner2 As String
      Dim Notes2 As String
      Dim Application2 As String
      Dim AppVersion2 As String
      Dim OSVersion2 As String
      Dim TargetTime2 As Date
      Dim ActualTime2 As Date
      Dim TotalBlocks2 As Long
      Dim Compression2 As Integer
      Dim SectorsPerBlock2 As Integer
      Dim Granularity2 As Integer
      Dim WriteBlocker2 As CaseDataWriteBlocker

      Public Function IsPopulated() As Boolean
        Return Populated
      End Function

      Public Sub SetPopulated(value As Boolean)
        Populated = value
      End Sub
    End Structure

    Private Structure DeviceInfo
      Dim Initialized As Boolean
      Dim SerialNumber2 As String
      Dim Model2 As String
      Dim TotalSectors2 As Long
      Dim HpaSectors As Long
      Dim DcoSectors As Long
      Dim RamSectors2 As Integer
      Dim LogSector2 As Integer
      Dim ProcessId2 As Integer
      Dim DriveType2 As DeviceInfoDriveType
      Dim Label2 As String
      Dim IsPhysicalDisk2 As Boolean
      Dim BytesPerSector2 As Integer

      Public Function IsInitialized() As Boolean
        Return Initialized
      End Function

      Public Sub SetInitialized(value As Boolean)
        Initialized = value
      End Sub
    End Structure

    Private Structure SectionHeader
      Dim DataOffset As ULong
      Dim SectorCount As UInteger
      Dim ChunkSize As UInteger
      Dim Checksum As UInteger
    End Structure

    Private Structure TableEntry
      Dim Offset As ULong
      Dim Size As UInteger
      Dim Flags2 As UInteger
    End Structure

    Private Structure Lef2Entry
      Dim Offset As Long
      Dim Count As Integer
      Dim StartOffset As Long
      Dim Length2 As Long
      Dim Path As String
      Dim ChildCount As Integer
      Dim IsMarked As Boolean
      Dim Flags3 As ULong?
      Dim ParentOffset As Long?
      Dim ParentIndex As Integer?
      Dim Children As List(Of Integer)
    End Structure

    Private Structure OffsetRange
      Dim StartOffset As ULong
      Dim EndOffset As ULong
    End Structure

    Private Structure ChunkEntry
      Dim Offset As ULong
      Dim Size As UInteger
      Dim Flags4 As UInteger
    End Structure

    Private Structure FileHeader
      Dim Signature As ULong
      Dim MajorVersion As Byte
      Dim MinorVersion As Byte
      Dim Version As UShort
      Dim Checksum As UInteger
      Dim Guid2 As Byte()
    End Structure

    Private Structure SegmentInfo
      Dim SegmentPath As String
      Dim DataOffset As ULong
      Dim FirstBlock As ULong
      Dim LastBlock As ULong
    End Structure

    Private Structure IndexTable
      Dim Offset As ULong
      Dim EntryCount As UInteger
      Dim Indexes As UInteger()
    End Structure

    Private Structure ValueTable
      Dim Count As UInteger
      Dim Values As UInteger()
    End Structure

#End Region


#Region " Constants "

    ''' <summary>
    ''' The EVF2 file signature, read as a little endian 64 bit value.
    ''' </summary>
    Public Const FileSignatureEVF2 As Long = &H810A0D32465645L

    ''' <summary>
    ''' The LEF2 file signature, read as a little endian 64 bit value.
    ''' </summary>
    Public Const FileSignatureLEF2 As Long = &H810A0D3246454CL

    ''' <summary>
    ''' In bytes. A constant number.
    ''' </summary>
    Public Const LinkRecordSize As Integer = 64

#End Region


#Region " Declarations "

    ''' <summary>
    ''' The active segment file stream.
    ''' </summary>
    Private bsStream As Stream

    Private segList As List(Of SegmentInfo)

    ''' <summary>
    ''' The path of the first segment file.
    ''' </summary>
    Private ReadOnly evfFilePath As String = String.Empty

    Private currentFile As String = String.Empty

    ''' <summary>
    ''' The total size of the logical image.
    ''' </summary>
    Private myLength As Long = 0

    ''' <summary>
    ''' The image position of the current block.
    ''' </summary>
    Private myPosition As Long = 0

    ''' <summary>
    ''' The position within the current block.
    ''' </summary>
    Private myPositionOffset As Integer = 0

    ''' <summary>
    ''' The number of the current block.
    ''' </summary>
    Private evfCurrentOffset As Long = 0

    ''' <summary>
    ''' The index of the current segment in segList.
    ''' </summary>
    Private activeSegNumber As Integer = 0

    Private outputBuffer As Byte() = Nothing

    Private bytesPerBlock As Integer = 0

    Private finalBlockSize As Integer = 0

    Private finalBlockNumber As Long = 0

    Private isByteBlockPartial As Boolean = False

    Private isDisposing As Boolean

    Private volSecGranularity As UInt16

    Private volSecGuid As Byte()

    Private devInfo As DeviceInfo = Nothing

    Private caseData As CaseData2 = Nothing

    Private md5Data As Byte()

    Private sha1Data As Byte()

    Private sha256Data As Byte()

    Private sha512Data As Byte()

    ''' <summary>
    ''' The content within the LEF2 file.
    ''' </summary>
    Private lef2Output As List(Of Lef2Entry) = Nothing

#End Region


#Region " Properties "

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
        Return myLength
      End Get
    End Property

    Public Overrides Property Position As Long
      Get
        Return myPosition + myPositionOffset
      End Get
      Set(ByVal value As Long)
        Dim result As Long = Seek(value, SeekOrigin.Begin)
      End Set
    End Property

    Public ReadOnly Property BlockSize() As Long
      Get
        Return bytesPerBlock
      End Get
    End Property

#End Region

#Region " Properties - EVF Format Properties "

    Public ReadOnly Property BlockCount() As Long
      Get
        Return segList(segList.Count - 1).LastBlock + 1
      End Get
    End Property

#End Region

#Region " Properties - DeviceInfo - Properties "

    Public ReadOnly Property Guid As String
      Get
        Return HashHelper.GuidBytesToString(volSecGuid)
      End Get
    End Property

    Public ReadOnly Property SerialNumber As String
      Get
        Return devInfo.SerialNumber2
      End Get
    End Property

    Public ReadOnly Property Model As String
      Get
        Return devInfo.Model2
      End Get
    End Property

    Public ReadOnly Property TotalSectors As Long
      Get
        Return devInfo.TotalSectors2
      End Get
    End Property

    Public ReadOnly Property HPASectors As Long
      Get
        Return devInfo.HpaSectors
      End Get
    End Property

    Public ReadOnly Property DCOSectors As Long
      Get
        Return devInfo.DcoSectors
      End Get
    End Property

    Public ReadOnly Property RamSectors As Integer
      Get
        Return devInfo.RamSectors2
      End Get
    End Property

    Public ReadOnly Property LogSector As Integer
      Get
        Return devInfo.LogSector2
      End Get
    End Property

    Public ReadOnly Property ProcessId As Integer
      Get
        Return devInfo.ProcessId2
      End Get
    End Property

    Public ReadOnly Property DriveType As DeviceInfoDriveType
      Get
        Return devInfo.DriveType2
      End Get
    End Property

    Public ReadOnly Property Label As String
      Get
        Return devInfo.Label2
      End Get
    End Property

    Public ReadOnly Property IsPhysicalDisk() As Boolean
      Get
        Return devInfo.IsPhysicalDisk2
      End Get
    End Property

    Public ReadOnly Property BytesPerSector() As Integer
      Get
        Return devInfo.BytesPerSector2
      End Get
    End Property

#End Region

#Region " Properties - Case - Properties "

    Public ReadOnly Property CaseNumber As String
      Get
        Return If(String.IsNullOrEmpty(caseData.CaseNumber2), String.Empty, caseData.CaseNumber2.Trim)
      End Get
    End Property

    Public ReadOnly Property EvidenceNumber As String
      Get
        Return If(String.IsNullOrEmpty(caseData.EvidenceNumber2), String.Empty, caseData.EvidenceNumber2.Trim)
      End Get
    End Property

    Public ReadOnly Property Name As String
      Get
        Return If(String.IsNullOrEmpty(caseData.Name2), String.Empty, caseData.Name2.Trim)
      End Get
    End Property

    Public ReadOnly Property Examiner As String
      Get
        Return If(String.IsNullOrEmpty(caseData.Examiner2), String.Empty, caseData.Examiner2.Trim)
      End Get
    End Property

    Public ReadOnly Property Notes As String
      Get
        Return If(String.IsNullOrEmpty(caseData.Notes2), String.Empty, caseData.Notes2.Trim)
      End Get
    End Property

    Public ReadOnly Property Application As String
      Get
        Return If(Not String.IsNullOrEmpty(caseData.Application2), caseData.Application2.Trim, String.Empty)
      End Get
    End Property

    Public ReadOnly Property AppVersion As String
      Get
        Return If(String.IsNullOrEmpty(caseData.AppVersion2), String.Empty, caseData.AppVersion2.Trim)
      End Get
    End Property

    Public ReadOnly Property OSVersion As String
      Get
        Return If(String.IsNullOrEmpty(caseData.OSVersion2), String.Empty, caseData.OSVersion2.Trim)
      End Get
    End Property

    Public ReadOnly Property TargetTime As Date
      Get
        Return caseData.TargetTime2
      End Get
    End Property

    Public ReadOnly Property ActualTime As Date
      Get
        Return caseData.ActualTime2
      End Get
    End Property

    Public ReadOnly Property TotalBlocks As Long
      Get
        Return caseData.TotalBlocks2
      End Get
    End Property

    Public ReadOnly Property Compression As Integer
      Get
        Return caseData.Compression2
      End Get
    End Property

    Public ReadOnly Property IsCompressed As Boolean
      Get
        Return If(caseData.Compression2 = 0, False, True)
      End Get
    End Property

    Public ReadOnly Property SectorsPerBlock As Integer
      Get
        Return caseData.SectorsPerBlock2
      End Get
    End Property

    Public ReadOnly Property Granularity As Integer
      Get
        Return caseData.Granularity2
      End Get
    End Property

    Public ReadOnly Property WriteBlocker As CaseDataWriteBlocker
      Get
        Return caseData.WriteBlocker2
      End Get
    End Property

    Public ReadOnly Property MD5Hash As String
      Get
        Return HashHelper.HashBytesToString(md5Data)
      End Get
    End Property

    Public ReadOnly Property SHA1Hash As String
      Get
        Return HashHelper.HashBytesToString(sha1Data)
      End Get
    End Property

    Public ReadOnly Property SHA256Hash As String
      Get
        Return HashHelper.HashBytesToString(sha256Data)
      End Get
    End Property

    Public ReadOnly Property SHA512Hash As String
      Get
        Return HashHelper.HashBytesToString(sha512Data)
      End Get
    End Property

#End Region

#Region " Properties - Extended Properties "

    Public ReadOnly Property IsPartialAcquisition As Boolean
      Get
        Return isByteBlockPartial
      End Get
    End Property

    Public ReadOnly Property IsLogicalEvidence As Boolean
      Get
        Return If(devInfo.DriveType2 = DeviceInfoDriveType.LogicalEvidence, True, False)
      End Get
    End Property

#End Region


#Region " Constructor "

    Public Sub New(segmentFilePath As String)

      MyBase.New()

      If String.IsNullOrEmpty(segmentFilePath) Then
        Throw New ArgumentException(ResourceStrings.GetString(-412213101), segmentFilePath)
      End If

      If Not File.Exists(segmentFilePath) Then
        Throw New FileNotFoundException(ResourceStrings.GetString(-412211561) & segmentFilePath)
      End If

      Me.evfFilePath = segmentFilePath

      Me.devInfo.SetInitialized(True)

      Me.caseData.SetPopulated(True)

      Me.initStuff()

    End Sub

#End Region


#Region " Methods - Public "

    Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer

      If (buffer Is Nothing) Then
        Throw New ArgumentNullException(ResourceStrings.GetString(-412212356))
      ElseIf ((offset + count) > buffer.Length) Then
        Throw New ArgumentException()
      ElseIf ((offset < 0) Or (count < 0)) Then
        Throw New ArgumentOutOfRangeException()
      End If


      Dim numBytesToRead As Integer
      Dim thisBufferPos As Integer = offset
      Dim bytesReadCount As Integer = count
      Dim TotalBytesRead As Integer = 0

      Dim newPos As Integer
      Dim currentImageByteBlockSize As Integer
      Dim isFirstCall As Boolean = True


      If ((count = 0) OrElse ((myPosition + myPositionOffset) >= myLength)) Then
        Return 0
      End If


      newPos = myPositionOffset
      Do

        numBytesToRead = outputBuffer.Length
        If (evfCurrentOffset = finalBlockNumber) Then
          currentImageByteBlockSize = finalBlockSize
        Else
          currentImageByteBlockSize = bytesPerBlock
        End If


        If isFirstCall AndAlso (numBytesToRead > (currentImageByteBlockSize - newPos)) Then
          numBytesToRead = (currentImageByteBlockSize - newPos)
        End If

        If numBytesToRead > bytesReadCount Then
          numBytesToRead = bytesReadCount
        End If

        Array.Copy(sourceArray:=outputBuffer, sourceIndex:=newPos, destinationArray:=buffer, destinationIndex:=thisBufferPos, length:=numBytesToRead)
        TotalBytesRead = (TotalBytesRead + numBytesToRead)
        thisBufferPos = (thisBufferPos + numBytesToRead)


        If ((newPos + numBytesToRead) < currentImageByteBlockSize) Then
          myPositionOffset += numBytesToRead
        Else
          myPosition += (newPos + numBytesToRead)
          myPositionOffset = 0
        End If

        bytesReadCount -= numBytesToRead


        If ((bytesReadCount = 0) And (myPositionOffset > 0)) OrElse (evfCurrentOffset = finalBlockNumber) Then
          Exit Do
        End If


        If isFirstCall Then
          newPos = 0 'Reposition outputBuffer back to the beginning after the first call.
          isFirstCall = False
        End If


        evfCurrentOffset += 1
        outputBuffer = Nothing

        If (evfCurrentOffset < segList(activeSegNumber).FirstBlock) OrElse (evfCurrentOffset > segList(activeSegNumber).LastBlock) Then
          activeSegNumber += 1

          If segList(activeSegNumber - 1).SegmentPath <> segList(activeSegNumber).SegmentPath Then
            bsStream.Dispose()
            bsStream = Nothing
            bsStream = New FileStream(segList(activeSegNumber).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
          End If
        End If

        readBlockData()

      Loop While (bytesReadCount <> 0)

      Return TotalBytesRead

    End Function

    Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long

      Dim newPosition As Long
      Select Case origin
        Case SeekOrigin.Begin
          newPosition = offset

        Case SeekOrigin.Current
          newPosition = myPosition + myPositionOffset + offset

        Case SeekOrigin.End
          newPosition = myLength + offset

      End Select

      If (newPosition < 0) Then
        Throw New IOException(ResourceStrings.GetString(-412211656))
      End If

      Dim newBlockNumber As Long
      Dim newByteOffset As Integer

      newBlockNumber = CInt(newPosition \ bytesPerBlock)
      newByteOffset = (newPosition Mod bytesPerBlock)

      If (newPosition >= myLength) Then
        newByteOffset += CInt(newBlockNumber - finalBlockNumber) * bytesPerBlock
        newBlockNumber = finalBlockNumber
      End If

      If (newBlockNumber = evfCurrentOffset) Then
        Dim NewBytePosition As Long = (evfCurrentOffset * bytesPerBlock)
        If (myPosition <> NewBytePosition) Then
          myPosition = NewBytePosition
        End If

        myPositionOffset = newByteOffset

      Else

        Dim i As Integer

        For i = 0 To (segList.Count - 1)
          If (newBlockNumber >= segList(i).FirstBlock) AndAlso (newBlockNumber <= segList(i).LastBlock) Then
            If (i <> activeSegNumber) AndAlso (segList(i).SegmentPath <> segList(activeSegNumber).SegmentPath) Then
              bsStream.Dispose()
              bsStream = Nothing
              bsStream = New FileStream(segList(i).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            End If

            activeSegNumber = i
            evfCurrentOffset = newBlockNumber

            readBlockData()

            myPosition = evfCurrentOffset * bytesPerBlock
            myPositionOffset = newByteOffset

            Exit For
          End If
        Next
      End If


      Return (myPosition + myPositionOffset)

    End Function

    Public Overrides Sub SetLength(value As Long)
    End Sub

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
    End Sub

#End Region

#Region " Methods - Public - Specific "

    Public Function ReadBlock(blockNumber As Integer) As Byte()

      If (blockNumber = evfCurrentOffset) Then
        Dim bytesRead As Integer = If(evfCurrentOffset = finalBlockNumber, finalBlockSize, bytesPerBlock)

        myPosition = (evfCurrentOffset * bytesPerBlock + bytesRead)
        myPositionOffset = 0
      Else
        Dim i As Integer
        For i = 0 To (segList.Count - 1)
          If (blockNumber >= segList(i).FirstBlock) AndAlso (blockNumber <= segList(i).LastBlock) Then
            If (i <> activeSegNumber) AndAlso (segList(i).SegmentPath <> segList(activeSegNumber).SegmentPath) Then
              bsStream.Dispose()
              bsStream = Nothing
              bsStream = New FileStream(segList(i).SegmentPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            End If
            activeSegNumber = i
            evfCurrentOffset = blockNumber
            readBlockData()
            Dim bytesRead As Integer
            If (evfCurrentOffset = finalBlockNumber) Then
              bytesRead = finalBlockSize
            Else
              bytesRead = bytesPerBlock
            End If
            myPosition = (evfCurrentOffset * bytesPerBlock + bytesRead)
            myPositionOffset = 0
            Exit For
          End If
        Next
      End If

      Return outputBuffer

    End Function

#End Region

#Region " Methods - Public - LEF2"

    Public Function GetLEF2FileIndex(offset As Long) As List(Of Integer)

      If (lef2Output Is Nothing) OrElse (lef2Output.Count = 0) Then
        Return Nothing
      End If

      Dim lstIndex As New List(Of Integer)


      For i As Integer = 0 To lef2Output.Count - 1

        If lef2Output(i).Count = 0 Then Continue For

        If (offset >= lef2Output(i).StartOffset) AndAlso (offset < lef2Output(i).StartOffset + lef2Output(i).Length2) Then
          lstIndex.Add(i)

        ElseIf lef2Output(i).Flags3.HasValue Then
          If (lef2Output(i).Flags3 And 67108864UL).Value <> 0UL Then
            If (offset >= lef2Output(i).ParentOffset) AndAlso
               (offset < lef2Output(i).ParentOffset + lef2Output(i).Offset) Then
              lstIndex.Add(i)
            End If
          End If
        End If
      Next

      If lstIndex.Count > 0 Then
        Return lstIndex
      End If

      Return Nothing

    End Function

    Public Function GetLEF2FilePath(index As Integer) As String

      If (lef2Output Is Nothing) OrElse (lef2Output.Count = 0) Then
        Return Nothing
      End If

      If (index < 0) OrElse index > lef2Output.Count - 1 Then
        Return String.Empty
      End If


      Dim afd As Lef2Entry = lef2Output.Item(index)
      Dim dir As New List(Of String)

      dir.Add(afd.Path)

      While afd.ParentIndex.HasValue

        afd = lef2Output.Item(afd.ParentIndex.Value)
        dir.Add(afd.Path)

      End While

      dir.Reverse()

      Return Path.Combine(dir.ToArray)

    End Function

    Public Function GetLEF2FileOffset(index As Integer, offset As Long) As Long

      If (lef2Output Is Nothing) OrElse (lef2Output.Count = 0) Then
        Return -1
      End If

      If (index < 0) OrElse (index > lef2Output.Count - 1) Then
        Return -1
      End If


      Dim afd As Lef2Entry = lef2Output.Item(index)

      If afd.ParentOffset.HasValue Then
        Return offset - lef2Output(index).ParentOffset.Value
      Else
        Return offset - lef2Output(index).StartOffset
      End If

    End Function

    Public Function IsLEF2FileDeleted(index As Integer) As Boolean

      If (lef2Output Is Nothing) OrElse (lef2Output.Count = 0) Then
        Return False
      End If

      If (index < 0) OrElse (index > lef2Output.Count - 1) Then
        Return False
      End If

      If Not lef2Output(index).Flags3.HasValue Then
        Return False
      End If

      Return (lef2Output(index).Flags3 And 128UL).Value <> 0UL

    End Function

#End Region


#Region " Methods - Private "

    Private Sub initStuff()

      Dim reader As BinaryReader
      Dim linkRecord As New LinkRecord

      Dim baseFileHeader As FileHeader
      Dim sectionInfo As SectionHeader
      Dim currentSegListItem As New SegmentInfo

      Dim format As ImageType = ImageType.Unknown

      Me.currentFile = Me.evfFilePath
      Dim fileName As String = Path.GetFileNameWithoutExtension(Me.currentFile)
      Dim folderPath As String = Path.GetDirectoryName(Me.currentFile)

      'Begin reading the first file.
      Select Case Path.GetExtension(Me.currentFile).ToLowerInvariant()
        Case ResourceStrings.GetString(-412211253)
          format = ImageType.Ex01

        Case ResourceStrings.GetString(-412211296)
          format = ImageType.Lx01

      End Select
      Dim segNumber As UInt32 = 0

      Dim offset As Long = 0
      Dim lastLinkTagdefAsInt As Integer = -1
      Me.segList = New List(Of SegmentInfo)

      reader = New BinaryReader(New FileStream(Me.currentFile, FileMode.Open, FileAccess.Read, FileShare.Read))

      Try
      Do

        If offset = 0 Then

          baseFileHeader = readBaseFileHeader(reader)
          segNumber = baseFileHeader.Checksum

          If segNumber = 1 Then
            Me.volSecGranularity = baseFileHeader.Version
            Me.volSecGuid = baseFileHeader.Guid2
          End If

          reader.BaseStream.Seek(-LinkRecordSize, SeekOrigin.End)
          lastLinkTagdefAsInt = -1

        ElseIf offset <> linkRecord.Next Then

          reader.BaseStream.Seek(CLng(linkRecord.Next), SeekOrigin.Begin)

        End If

        offset = reader.BaseStream.Position

        linkRecord = readLinkRecord(reader)

        If (lastLinkTagdefAsInt = -1) Then
          lastLinkTagdefAsInt = CInt(linkRecord.Tag)

          If (lastLinkTagdefAsInt <> 13) AndAlso (lastLinkTagdefAsInt <> 7) AndAlso (lastLinkTagdefAsInt <> 15) Then
            Throw New Exception(String.Format(ResourceStrings.GetString(-412212383), linkRecord.Tag))
          End If
        End If

        Select Case CType(linkRecord.Tag, LinkTag)

          Case LinkTag.DeviceInformation
            If Me.devInfo.IsInitialized() Then
              reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
              Me.devInfo = readDeviceInfo(reader, linkRecord)
            End If


          Case LinkTag.CaseData
            If Me.caseData.IsPopulated() Then
              reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
              Me.caseData = readCaseData(reader, linkRecord)
            End If


          Case LinkTag.SectorTable
            reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
            sectionInfo = New SectionHeader
            sectionInfo = readSectionHeader(reader)

            currentSegListItem = New SegmentInfo
            currentSegListItem.DataOffset = CULng(reader.BaseStream.Position)
            currentSegListItem.SegmentPath = Me.currentFile

            If Me.segList.Count = 0 Then
              currentSegListItem.FirstBlock = 0
              currentSegListItem.LastBlock = sectionInfo.SectorCount - 1UL
            Else
              currentSegListItem.FirstBlock = Me.segList(Me.segList.Count - 1).LastBlock + 1UL
              currentSegListItem.LastBlock = Me.segList(Me.segList.Count - 1).LastBlock + sectionInfo.SectorCount
            End If

            Me.segList.Add(currentSegListItem)


          Case LinkTag.MD5Data
            reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
            Me.md5Data = readMD5Data(reader)


          Case LinkTag.SHA1Data
            reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
            Me.sha1Data = readSHA1Data(reader)


          Case LinkTag.SHA256Data
            reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
            Me.sha256Data = readSHA256Data(reader)


          Case LinkTag.SHA512Data
            reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
            Me.sha512Data = readSHA512Data(reader)


          Case LinkTag.LEF2Type32
            reader.BaseStream.Seek(offset - linkRecord.DataSize, SeekOrigin.Begin)
            Me.lef2Output = readLEF2(reader, linkRecord)

            Me.mapFileRecordIndexes()
            Me.mapParentDirectoryIndexes()


          Case 0
            If linkRecord.RecordSize = 0UL AndAlso linkRecord.DataSize = 0 AndAlso offset >= 64 Then
              linkRecord.Next = CULng(offset - 64)
            End If


          Case LinkTag.LEF2Type33


          Case LinkTag.LEF2Type34


          Case LinkTag.LEF2Type35


        End Select


        If linkRecord.Next = 0 AndAlso lastLinkTagdefAsInt = 13 Then

          reader.Close()
          offset = 0

          Me.currentFile = Path.Combine(folderPath, fileName & ExtensionHelper.GetFileExtension(CInt(segNumber) + 1, format))
          Try
            reader = New BinaryReader(New FileStream(Me.currentFile, FileMode.Open, FileAccess.Read, FileShare.Read))
          Catch exFNF As FileNotFoundException
            Throw
          End Try

        End If

      Loop While ((linkRecord.Next <> 0) OrElse ((lastLinkTagdefAsInt <> LinkTag.Done) AndAlso (lastLinkTagdefAsInt <> LinkTag.IncrementData)))

      Finally
        reader.Close()
      End Try

      If devInfo.DriveType2 = DeviceInfoDriveType.LogicalEvidence Then

        Me.bytesPerBlock = (caseData.SectorsPerBlock2 * devInfo.BytesPerSector2)
        Me.finalBlockSize = Me.bytesPerBlock
        Me.finalBlockNumber = CLng(segList(segList.Count - 1).LastBlock)
        Me.myLength = (Me.finalBlockNumber + 1) * Me.bytesPerBlock

      ElseIf segList.Count > 0 AndAlso segList(segList.Count - 1).LastBlock + 1 <> caseData.TotalBlocks2 Then

        'Preserve a partially acquired image.
        Me.isByteBlockPartial = True
        Me.bytesPerBlock = (caseData.SectorsPerBlock2 * devInfo.BytesPerSector2)
        Me.finalBlockSize = Me.bytesPerBlock
        Me.finalBlockNumber = CLng(segList(segList.Count - 1).LastBlock)
        Me.myLength = (Me.finalBlockNumber + 1) * Me.bytesPerBlock

      Else

        Me.myLength = (devInfo.TotalSectors2 * devInfo.BytesPerSector2)

        Me.bytesPerBlock = (caseData.SectorsPerBlock2 * devInfo.BytesPerSector2)

        Me.finalBlockSize = CInt((devInfo.TotalSectors2 Mod caseData.SectorsPerBlock2) * devInfo.BytesPerSector2)
        If (finalBlockSize = 0) Then
          Me.finalBlockSize = bytesPerBlock
        End If
        Me.finalBlockNumber = (caseData.TotalBlocks2 - 1)

      End If

      Me.bsStream = New FileStream(Me.evfFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
      Me.myPosition = 0

      Me.myPositionOffset = 0

      Me.activeSegNumber = 0
      Me.evfCurrentOffset = 0

      Me.readBlockData()

      Me.isDisposing = False

    End Sub

    Private Function readBaseFileHeader(reader As BinaryReader) As FileHeader

      Dim baseFileHeader As New FileHeader

      baseFileHeader.Signature = reader.ReadUInt64()
      If baseFileHeader.Signature <> FileSignatureEVF2 Then
        If baseFileHeader.Signature <> FileSignatureLEF2 Then
          Throw New Exception(String.Format(ResourceStrings.GetString(-412212447), Me.currentFile))
        End If
      End If

      baseFileHeader.MajorVersion = reader.ReadByte()
      baseFileHeader.MinorVersion = reader.ReadByte()
      If baseFileHeader.MajorVersion <> 2 Then
        Throw New Exception(String.Format(ResourceStrings.GetString(-412212447), Me.currentFile))
      End If

      baseFileHeader.Version = reader.ReadUInt16()
      If baseFileHeader.Version <> 1 Then
        Throw New Exception(String.Format(ResourceStrings.GetString(-412212447), Me.currentFile))
      End If

      baseFileHeader.Checksum = reader.ReadUInt32()
      baseFileHeader.Guid2 = reader.ReadBytes(16)

      Return baseFileHeader

    End Function

    Private Function readSegmentNumber(reader As BinaryReader) As UInteger

      Dim signature As Long = reader.ReadInt64()
      If signature <> FileSignatureEVF2 Then
        If signature <> FileSignatureLEF2 Then
          Throw New Exception(String.Format(ResourceStrings.GetString(-412212447), Me.currentFile))
        End If
      End If

      reader.ReadBytes(4)
      Return reader.ReadUInt32()

    End Function

    Private Function readLinkRecord(reader As BinaryReader) As LinkRecord

      Dim linkRecord As New LinkRecord

      linkRecord.Tag = reader.ReadUInt32()
      linkRecord.Flags = reader.ReadUInt32()
      If (linkRecord.Flags And 2UL) <> 0UL Then
        Throw New Exception(String.Format(ResourceStrings.GetString(-412212234), Me.currentFile))
      End If
      linkRecord.Next = reader.ReadUInt64()
      linkRecord.DataSize = reader.ReadUInt64()
      linkRecord.RecordSize = reader.ReadUInt32()
      linkRecord.PadSize = reader.ReadUInt32()

      linkRecord.MD5Hash = New Byte(15) {}
      For i As Integer = 0 To 15
        linkRecord.MD5Hash(i) = reader.ReadByte()
      Next

      linkRecord.ReservedNull = New UInt32(2) {}
      For i As Integer = 0 To 2
        linkRecord.ReservedNull(i) = reader.ReadUInt32()
      Next

      linkRecord.Adler32 = reader.ReadUInt32()

      Return linkRecord
    End Function

    Private Function readDeviceInfo(reader As BinaryReader, ByVal linkRecord As LinkRecord) As DeviceInfo

      Dim deviceInfo As New DeviceInfo
      deviceInfo.SetInitialized(True)

      Dim deviceInfoData As Byte() = RENLAVO.Sources.Compression.ZLib.Decompress(reader.ReadBytes(CInt(linkRecord.DataSize)), 10240)
      Dim dDeviceInfoList As EvfStreamUtils.FileObjectList = Nothing
      Try
        dDeviceInfoList = EvfStreamUtils.ReadFileObjectBasedStorage(deviceInfoData, True, True, 1252)
      Catch ex As Exception
      End Try

      If dDeviceInfoList.IsEmpty Then
        Return deviceInfo
      End If

      If dDeviceInfoList.FileObjects.Count = 0 OrElse
         dDeviceInfoList.FileObjects(0).RecordFileObjects.Count = 0 OrElse
         dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values.Count = 0 Then
        Return deviceInfo
      End If

      deviceInfo.SetInitialized(False)

      For i = 0 To dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values.Count - 1

        Dim propertyName As String = dDeviceInfoList.FileObjects(0).Fields(i)
        Dim propertyHash As UInt32 = HashUtil.ComputeHash(propertyName)

        Select Case propertyHash

          Case 1095897732UI
            If (propertyName = ResourceStrings.GetString(-412213247)) Then
              deviceInfo.SerialNumber2 = dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1731078420UI
            If (propertyName = ResourceStrings.GetString(-412213218)) Then
              deviceInfo.Model2 = dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1178947184UI
            If (propertyName = ResourceStrings.GetString(-412212282)) Then
              Dim totalSectors As Long
              Long.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), totalSectors)
              If (totalSectors > 0) Then
                deviceInfo.TotalSectors2 = totalSectors
              End If
            End If

          Case 1312476588UI
            If (propertyName = ResourceStrings.GetString(-412212279)) Then
              Dim hpaSectors As Long
              Long.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), hpaSectors)
              If (hpaSectors > 0) Then
                deviceInfo.HpaSectors = hpaSectors
              End If
            End If

          Case 1444726064UI
            If (propertyName = ResourceStrings.GetString(-412212998)) Then
              Dim dcoSectors As Long
              Long.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), dcoSectors)
              If (dcoSectors > 0) Then
                deviceInfo.DcoSectors = dcoSectors
              End If
            End If

          Case 1314153874UI
            If (propertyName = ResourceStrings.GetString(-412212304)) Then
              Dim ramSectors As Integer
              Integer.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), ramSectors)
              If (ramSectors > 0) Then
                deviceInfo.RamSectors2 = ramSectors
              End If
            End If

          Case 1446109160UI
            If (propertyName = ResourceStrings.GetString(-412211497)) Then
              Dim logSector As Integer
              Integer.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), logSector)
              If (logSector > 0) Then
                deviceInfo.LogSector2 = logSector
              End If
            End If

          Case 1765866786UI
            If (propertyName = ResourceStrings.GetString(-412213008)) Then
              Dim pid As Integer
              Integer.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), pid)
              If (pid > 0) Then
                deviceInfo.ProcessId2 = pid
              End If
            End If

          Case 1293727493UI
            If (propertyName = ResourceStrings.GetString(-412212293)) Then

              Dim driveType As String = dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i)

              Select Case HashUtil.ComputeHash(driveType)
                Case 3238785555UI
                  If driveType = ResourceStrings.GetString(-412212345) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.Detachable
                  End If
                Case 3809224601UI
                  If driveType = ResourceStrings.GetString(-412212836) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.Fixed
                  End If
                Case 3826002220UI
                  If driveType = ResourceStrings.GetString(-412213140) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.RAMDisk
                  End If
                Case 3859557458UI
                  If driveType = ResourceStrings.GetString(-412213164) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.CDROM
                  End If
                Case 3893112696UI
                  If driveType = ResourceStrings.GetString(-412213186) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.Memory
                  End If
                Case 3909890315UI
                  If driveType = ResourceStrings.GetString(-412213240) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.LogicalEvidence
                  End If
                Case 4111221743UI
                  If driveType = ResourceStrings.GetString(-412211511) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.Palm
                  End If
                Case 4144776981UI
                  If driveType = ResourceStrings.GetString(-412213202) Then
                    deviceInfo.DriveType2 = DeviceInfoDriveType.Removable
                  End If
              End Select

            End If

          Case 1194444875UI
            If (propertyName = ResourceStrings.GetString(-412212318)) Then
              deviceInfo.Label2 = dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1229868421UI
            If (propertyName = ResourceStrings.GetString(-412212331)) Then
              If (dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i) = ResourceStrings.GetString(-412213077)) Then
                deviceInfo.IsPhysicalDisk2 = True
              Else
                deviceInfo.IsPhysicalDisk2 = False
              End If
            End If

          Case 1294713231UI
            If (propertyName = ResourceStrings.GetString(-412212324)) Then
              Dim bytesPerSector As Integer
              Integer.TryParse(dDeviceInfoList.FileObjects(0).RecordFileObjects(0).Values(i), bytesPerSector)
              If (bytesPerSector > 0) Then
                deviceInfo.BytesPerSector2 = bytesPerSector
              End If
            End If

        End Select

      Next

      Return deviceInfo

    End Function

    Private Function readCaseData(reader As BinaryReader, ByVal linkRecord As LinkRecord) As CaseData2

      Dim smartCaseData As New CaseData2
      smartCaseData.SetPopulated(True)

      Dim caseDataData As Byte() = RENLAVO.Sources.Compression.ZLib.Decompress(reader.ReadBytes(CInt(linkRecord.DataSize)), 10240)
      Dim headerValues As EvfStreamUtils.FileObjectList = Nothing
      Try
        headerValues = EvfStreamUtils.ReadFileObjectBasedStorage(caseDataData, True, True, 1252)
      Catch ex As Exception
      End Try

      If headerValues.IsEmpty Then
        Return smartCaseData
      End If

      If headerValues.FileObjects.Count = 0 OrElse
         headerValues.FileObjects(0).RecordFileObjects.Count = 0 OrElse
         headerValues.FileObjects(0).RecordFileObjects(0).Values.Count = 0 Then
        Return smartCaseData
      End If

      smartCaseData.SetPopulated(False)

      For i = 0 To headerValues.FileObjects(0).RecordFileObjects(0).Values.Count - 1

        Dim caseInfoTableName As String = headerValues.FileObjects(0).Fields(i)
        Dim caseInfoTableIdent As UInt32 = HashUtil.ComputeHash(caseInfoTableName)

        Select Case caseInfoTableIdent

          Case 1630118516UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212337)) Then
              smartCaseData.CaseNumber2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1092248970UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212618)) Then
              smartCaseData.EvidenceNumber2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1614179540UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212615)) Then
              smartCaseData.Name2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1260025160UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212640)) Then
              smartCaseData.Examiner2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1228294303UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212629)) Then
              smartCaseData.Notes2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1495603374UI
            If (caseInfoTableName = ResourceStrings.GetString(-412213172)) Then
              smartCaseData.AppVersion2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1580477207UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212654)) Then
              smartCaseData.OSVersion2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

          Case 1296390517UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212667)) Then
              Dim targetTimestamp As Long
              Long.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), targetTimestamp)
              If (targetTimestamp > 0) Then
                smartCaseData.TargetTime2 = UnixTimeConverter.FromUnixSeconds(targetTimestamp)
              End If
            End If

          Case 1462048136UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212660)) Then
              Dim actualTimestamp As Long
              Long.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), actualTimestamp)
              If (actualTimestamp > 0) Then
                smartCaseData.ActualTime2 = UnixTimeConverter.FromUnixSeconds(actualTimestamp)
              End If
            End If

          Case 927282899UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212681)) Then
              Dim totalBlocks As Long
              Long.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), totalBlocks)
              If (totalBlocks > 0) Then
                smartCaseData.TotalBlocks2 = totalBlocks
              End If
            End If

          Case 1193900422UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212674)) Then
              Dim compressionLevel As Integer
              Integer.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), compressionLevel)
              If (compressionLevel > 0) Then
                smartCaseData.Compression2 = compressionLevel
              End If
            End If

          Case 894566304UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212703)) Then
              Dim sectorsPerBlock As Integer
              Integer.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), sectorsPerBlock)
              If (sectorsPerBlock > 0) Then
                smartCaseData.SectorsPerBlock2 = sectorsPerBlock
              End If
            End If

          Case 1293977756UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212696)) Then
              Dim granularity As Integer
              Integer.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), granularity)
              If (granularity > 0) Then
                smartCaseData.Granularity2 = granularity
              End If
            End If

          Case 1564979516UI
            If (caseInfoTableName = ResourceStrings.GetString(-412212717)) Then
              Dim writeBlockerValue As Integer
              Integer.TryParse(headerValues.FileObjects(0).RecordFileObjects(0).Values(i), writeBlockerValue)
              If (writeBlockerValue > 0) Then

                Select Case writeBlockerValue
                  Case CaseDataWriteBlocker.FastBloc
                    smartCaseData.WriteBlocker2 = CaseDataWriteBlocker.FastBloc

                  Case CaseDataWriteBlocker.Tableau
                    smartCaseData.WriteBlocker2 = CaseDataWriteBlocker.Tableau

                End Select

              End If
            End If

          Case 1092940518UI
            If (caseInfoTableName = ResourceStrings.GetString(-412213033)) Then
              smartCaseData.Application2 = headerValues.FileObjects(0).RecordFileObjects(0).Values(i)
            End If

        End Select

      Next

      Return smartCaseData

    End Function

    Private Function readMD5Data(reader As BinaryReader) As Byte()

      Return reader.ReadBytes(16)

    End Function

    Private Function readSHA1Data(reader As BinaryReader) As Byte()

      Return reader.ReadBytes(20)

    End Function

    Private Function readSHA256Data(reader As BinaryReader) As Byte()

      Return reader.ReadBytes(32)

    End Function

    Private Function readSHA512Data(reader As BinaryReader) As Byte()

      Return reader.ReadBytes(64)

    End Function

    Private Function readLEF2(reader As BinaryReader, ByVal linkRecord As LinkRecord) As List(Of Lef2Entry)

      Dim lefOutput As New List(Of Lef2Entry)
      Dim headerObj As EvfStreamUtils.FileObjectList = Nothing
      Try
        headerObj = EvfStreamUtils.ReadFileObjectBasedStorage(New SubStream(reader.BaseStream, reader.BaseStream.Position, (CInt(linkRecord.DataSize - linkRecord.PadSize) - 4)), CInt(linkRecord.DataSize - linkRecord.PadSize) - 4, True, True, 1252)
      Catch ex As Exception
      End Try

      If headerObj.IsEmpty Then
        Return Nothing
      End If

      If (headerObj.FileObjects.Count = 5) AndAlso (headerObj.FileObjects(4).Tag = ResourceStrings.GetString(-412213048)) Then

        Dim ss As String
        Dim index As Integer

        For idxToken = 0 To headerObj.FileObjects(4).RecordFileObjects.Count - 1

          Dim afd As New Lef2Entry

          index = headerObj.FileObjects(4).Fields.FindIndex(Function(field) field = ResourceStrings.GetString(-412211497))
          If (index >= 0) Then
            ss = headerObj.FileObjects(4).RecordFileObjects(idxToken).Values(index)
            Long.TryParse(ss, afd.Offset)
          End If

          index = headerObj.FileObjects(4).Fields.FindIndex(Function(field) field = ResourceStrings.GetString(-412211490))
          If (index >= 0) Then
            Dim arr As String()
            ss = headerObj.FileObjects(4).RecordFileObjects(idxToken).Values(index)
            arr = ss.Split(New Char() {" "c})
            If (arr.Length = 1) Then
              afd.Count = CInt(ss)
            ElseIf (arr.Length = 3) Then
              afd.Count = CInt(arr(0))
              afd.StartOffset = Convert.ToInt64(arr(1), 16)
              afd.Length2 = Convert.ToInt64(arr(2), 16)
            End If
          End If

          index = headerObj.FileObjects(4).Fields.FindIndex(Function(field) field = ResourceStrings.GetString(-412211519))
          If (index >= 0) Then
            ss = headerObj.FileObjects(4).RecordFileObjects(idxToken).Values(index)
            afd.Path = ss
          End If

          afd.ChildCount = headerObj.FileObjects(4).RecordFileObjects(idxToken).IndexValue2.Value

          index = headerObj.FileObjects(4).Fields.FindIndex(Function(field) field = ResourceStrings.GetString(-412211511))
          If (index >= 0) Then
            ss = headerObj.FileObjects(4).RecordFileObjects(idxToken).Values(index)
            If (ss = ResourceStrings.GetString(-412213077)) Then
              afd.IsMarked = True
            End If
          End If

          index = headerObj.FileObjects(4).Fields.FindIndex(Function(field) field = ResourceStrings.GetString(-412211535))
          If (index >= 0) Then
            ss = headerObj.FileObjects(4).RecordFileObjects(idxToken).Values(index)
            If Not String.IsNullOrEmpty(ss) Then
              Dim nr As Long
              Long.TryParse(ss, nr)
              afd.ParentOffset = nr
            End If
          End If

          index = headerObj.FileObjects(4).Fields.FindIndex(Function(field) field = ResourceStrings.GetString(-412211528))
          If (index >= 0) Then
            ss = headerObj.FileObjects(4).RecordFileObjects(idxToken).Values(index)
            If Not String.IsNullOrEmpty(ss) Then
              Dim nr As ULong
              ULong.TryParse(ss, nr)
              afd.Flags3 = nr
            End If
          End If

          lefOutput.Add(afd)

        Next

      End If

      Return lefOutput

    End Function

    ''' <summary>
    ''' Adds each entry to the children of the entry whose start offset matches its parent offset.
    ''' </summary>
    Private Sub mapFileRecordIndexes()

      If (lef2Output Is Nothing) OrElse (lef2Output.Count = 0) Then
        Return
      End If

      For i As Integer = 0 To lef2Output.Count - 1

        If lef2Output(i).ParentOffset.HasValue Then
          Dim parentOffset As Long = lef2Output(i).ParentOffset.Value
          Dim index As Integer = lef2Output.FindIndex(Function(entry) entry.StartOffset = parentOffset)
          If (index >= 0) Then
            Dim parentEntry As Lef2Entry = lef2Output(index)
            If parentEntry.Children Is Nothing Then
              parentEntry.Children = New List(Of Integer)
            End If
            parentEntry.Children.Add(i)
            lef2Output(index) = parentEntry
          End If
        End If

      Next

    End Sub

    Private Sub mapParentDirectoryIndexes()

      If (lef2Output Is Nothing) OrElse (lef2Output.Count = 0) Then
        Return
      End If

      Dim parIndex As Integer = 0
      Dim nextIndex As Integer = parIndex + 1
      For ix = 0 To lef2Output(parIndex).ChildCount - 1
        If nextIndex >= lef2Output.Count Then
          Exit For
        End If
        mapChildrenFiles(parIndex, nextIndex)
      Next

    End Sub

    Private Sub mapChildrenFiles(parIndex As Integer, ByRef nextIndex As Integer)

      ' Each frame holds a parent index and the number of its children still to be mapped.
      Dim pending As New Stack(Of Integer())
      pending.Push(New Integer() {parIndex, 1})

      While pending.Count > 0

        Dim frame As Integer() = pending.Peek()
        If frame(1) <= 0 Then
          pending.Pop()
          Continue While
        End If

        If (nextIndex < 0) OrElse (nextIndex >= lef2Output.Count) Then
          Return
        End If

        frame(1) -= 1

        Dim currentAd As Lef2Entry = lef2Output(nextIndex)
        currentAd.ParentIndex = frame(0)
        lef2Output(nextIndex) = currentAd
        pending.Push(New Integer() {nextIndex, lef2Output(nextIndex).ChildCount})
        nextIndex += 1

      End While

    End Sub

    Private Function readSectionHeader(reader As BinaryReader) As SectionHeader

      Dim header As SectionHeader

      header.DataOffset = reader.ReadUInt64()
      header.SectorCount = reader.ReadUInt32()
      header.ChunkSize = reader.ReadUInt32()
      header.Checksum = reader.ReadUInt32()
      reader.BaseStream.Seek(12, SeekOrigin.Current)

      Return header

    End Function

    Private Function readChunkEntry(reader As BinaryReader) As ChunkEntry

      Dim chunkEntry As ChunkEntry

      chunkEntry.Offset = reader.ReadUInt64()
      chunkEntry.Size = reader.ReadUInt32()
      chunkEntry.Flags4 = reader.ReadUInt32()

      Return chunkEntry

    End Function

    Private Sub readBlockData()

      Me.outputBuffer = Nothing

      Dim chunkByteArray As Byte()
      Dim chunkInfo As ChunkEntry
      Dim actualSize2 As Long
      Dim reader As BinaryReader
      Dim i, actual_size As Integer
      Dim sectorOffset As Long = (Me.evfCurrentOffset - CLng(Me.segList(Me.activeSegNumber).FirstBlock)) * 16 + CLng(Me.segList(Me.activeSegNumber).DataOffset)

      reader = New BinaryReader(Me.bsStream)
      reader.BaseStream.Seek(sectorOffset, SeekOrigin.Begin)
      chunkInfo = readChunkEntry(reader)

      ' The block is filled with the 8 byte pattern stored in the offset field.
      If (chunkInfo.Flags4 And 4UL) <> 0UL Then

        'The last block of an image can be smaller than the others.
        If (Me.evfCurrentOffset <> Me.finalBlockNumber) Then
          actual_size = Me.bytesPerBlock
        Else
          actual_size = Me.finalBlockSize
        End If

        chunkByteArray = New Byte((actual_size - 1)) {}

        Dim byteArray As Byte() = BitConverter.GetBytes(chunkInfo.Offset)

        For i = 0 To (actual_size - 1) Step 8
          Buffer.BlockCopy(byteArray, 0, chunkByteArray, i, 8)
        Next

        Me.outputBuffer = chunkByteArray

      Else

        ' The stored data ends with a 4 byte checksum.
        If (chunkInfo.Flags4 And 2UL) <> 0UL Then
          actualSize2 = (chunkInfo.Size - 4)
        Else
          actualSize2 = chunkInfo.Size
        End If

        reader.BaseStream.Seek(CLng(chunkInfo.Offset), SeekOrigin.Begin)
        chunkByteArray = reader.ReadBytes(CInt(actualSize2))

        ' The data may be compressed.
        If (chunkInfo.Flags4 And 1UL) <> 0UL Then

          If (actualSize2 = Me.bytesPerBlock) Then
            Me.outputBuffer = chunkByteArray
          Else
            If (Me.evfCurrentOffset <> Me.finalBlockNumber) Then
              Me.outputBuffer = RENLAVO.Sources.Compression.ZLib.Decompress(chunkByteArray, Me.bytesPerBlock)
            Else
              'last block
              If (actualSize2 = Me.finalBlockSize) Then
                Me.outputBuffer = chunkByteArray
              Else
                Me.outputBuffer = RENLAVO.Sources.Compression.ZLib.Decompress(chunkByteArray, Me.finalBlockSize)
              End If
            End If
          End If
        Else
          Me.outputBuffer = chunkByteArray
        End If

      End If

    End Sub

#End Region


#Region " Methods - IDisposable "

    Protected Overrides Sub Dispose(disposing As Boolean)

      If Not Me.isDisposing Then

        If disposing AndAlso (Me.bsStream IsNot Nothing) Then
          Me.bsStream.Dispose()
        End If

      End If

      MyBase.Dispose(disposing)

    End Sub

#End Region

  End Class

End Namespace
