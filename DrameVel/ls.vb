' Parses a signature block from a binary stream: it reads a big-endian header and payload, follows
' them with a run of paired null-terminated strings, and checks a checksum stored just before the
' block against a JenkinsHash.Hash32 value. SignatureBlockReader does all parsing in its
' constructor, and every step shares one BinaryReader whose position the earlier steps move, so
' the seeks between steps matter. When the two checksums differ, parsing is retried inside a
' 1024-byte record found on a 512-byte boundary, after that record's last two bytes in each half
' are restored. Shared helpers check regex-found entries and report header-plus-payload lengths to
' an ArtifactDescriptor. The file also holds a resource-string accessor, a tree-list check-state
' operation, a two-record column test and a five-column table schema.
Imports System.Globalization
Imports System.IO
Imports System.Resources
Imports System.Text
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Extensions
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports Serilog

''' <summary>
''' Holds the parse result of one block; all fields are filled by Parse during construction, so the
''' getters only report what that single pass found.
''' </summary>
Friend NotInheritable Class SignatureBlockReader
    ''' <summary>
    ''' Used only by the stream overload of IsValidRecord; it is built once and shared by all
    ''' instances, with matching that ignores case and culture.
    ''' </summary>
    Private Shared ReadOnly recordPattern As Regex = New Regex(StringResources2.GetString(-1982303680), RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Compiled Or RegexOptions.CultureInvariant)

    ''' <summary>
    ''' Latin-1 maps each byte to exactly one character, so regex and substring tests over decoded
    ''' text line up with byte offsets.
    ''' </summary>
    Private Shared ReadOnly latin1 As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>
    ''' The same reader is used throughout parsing, and is also used for the backward reads of the
    ''' checksum and the boundary record.
    ''' </summary>
    Private ReadOnly sourceReader As BinaryReader

    Private ReadOnly startOffset As Long

    Private ReadOnly blockLength As Integer

    Private failed As Boolean

    Private hasAlternateMarker As Boolean

    ''' <summary>
    ''' Header fields are read big-endian at fixed offsets 0, 4, 8, 12, 16, 20 and 24;
    ''' headerExtension at offset 28 exists only when headerVersion is above 1, which makes the
    ''' header 32 bytes rather than 28.
    ''' </summary>
    Private headerVersion As UInteger

    Private headerFlags As UInteger

    Private headerPadding As UInteger

    Private headerReserved As UInteger

    Private headerSeed As UInteger

    Private headerSize As UInteger

    ''' <summary>
    ''' May be reduced by ReadPayload when the declared length runs past the buffer, so
    ''' GetPayloadLength reports the clamped value.
    ''' </summary>
    Private payloadLength As UInteger

    Private headerExtension As UInteger

    Private payload As Byte()

    ''' <summary>
    ''' Byte span covered by the accepted string pairs after the payload; zero means none were
    ''' accepted.
    ''' </summary>
    Private nameBlockLength As UInteger

    Private nameBlock As Byte()

    ''' <summary>
    ''' Big-endian value read right after the name block; it sets how far before the block start the
    ''' checksum sits and, on a mismatch, where the backward search begins.
    ''' </summary>
    Private dataLength As UInteger

    ''' <summary>
    ''' Zero here, whether read or never reached, makes Parse skip hashing and decide success from
    ''' header and payload alone.
    ''' </summary>
    Private storedChecksum As UInteger

    Private computedChecksum As UInteger

    ''' <summary>
    ''' Seeks to start before parsing, so the caller's reader position is ignored and is left
    ''' wherever parsing stops.
    ''' </summary>
    Public Sub New(reader As BinaryReader, start As Long, endPosition As Long, length As Integer)
        sourceReader = reader
        startOffset = start
        blockLength = length
        sourceReader.BaseStream.Seek(start, SeekOrigin.Begin)
        Parse()
    End Sub

    Public Function GetFailed() As Boolean
        Return failed
    End Function

    Public Function GetHeaderVersion() As UInteger
        Return headerVersion
    End Function

    Public Function GetHeaderFlags() As UInteger
        Return headerFlags
    End Function

    Public Function GetHeaderPadding() As UInteger
        Return headerPadding
    End Function

    Public Function GetHeaderReserved() As UInteger
        Return headerReserved
    End Function

    Public Function GetHeaderSeed() As UInteger
        Return headerSeed
    End Function

    Public Function GetHeaderSize() As UInteger
        Return headerSize
    End Function

    Public Function GetPayloadLength() As UInteger
        Return payloadLength
    End Function

    Public Function GetHeaderExtension() As UInteger
        Return headerExtension
    End Function

    Public Function GetPayload() As Byte()
        Return payload
    End Function

    Public Function GetNameBlockLength() As UInteger
        Return nameBlockLength
    End Function

    Public Function GetNameBlock() As Byte()
        Return nameBlock
    End Function

    Public Function GetStoredChecksum() As UInteger
        Return storedChecksum
    End Function

    Public Function GetComputedChecksum() As UInteger
        Return computedChecksum
    End Function

    ''' <summary>
    ''' Reads the block, then the name block and checksum that follow it. Every early exit sets
    ''' failed from the header-version and payload-marker tests; only the final retry path sets
    ''' failed to False without them.
    ''' </summary>
    Private Sub Parse()
        Dim startPosition = startOffset
        ' A short read means the stream ends inside the block, so nothing is parsed.
        Dim data = sourceReader.ReadBytes(blockLength)
        If data.Length <> blockLength Then
            failed = True
            Return
        End If

        ReadHeader(data, 0L)
        ReadPayload(data, 0L)
        ' After ReadBytes the stream sits just past the block, where the name block is expected.
        Dim nextCheck = sourceReader.BaseStream.Position

        ReadNameBlock(nextCheck, sourceReader)

        dataLength = 0UI
        ' With no name block, the result depends on header and payload alone, and parsing goes on
        ' only if IsPayloadKnown saw the alternate marker. Because IsPayloadKnown runs only when
        ' the header is valid, an invalid header never sets that marker.
        If nameBlockLength = 0UI Then
            If Not IsHeaderValid() Then
                failed = True
            ElseIf Not IsPayloadKnown() Then
                failed = True
            Else
                failed = False
            End If

            If Not hasAlternateMarker Then
                Return
            End If
        End If

        ' ReadNameBlock leaves the stream past the first string it rejected, so the stream is
        ' rewound before the accepted bytes are read again as one array.
        sourceReader.BaseStream.Seek(nextCheck, SeekOrigin.Begin)
        nameBlock = sourceReader.ReadBytes(CInt(nameBlockLength))
        dataLength = sourceReader.ReadUInt32BE()
        Dim nextCheck2 = sourceReader.BaseStream.Position
        ' The checksum sits dataOffset bytes before the block start. Example: dataLength 600000
        ' gives 600000 / 262144 ≈ 2.29, rounded up to 3, so 4 + 3 * 2 = 10 bytes.
        Dim dataOffset = CUInt(4.0 + Math.Ceiling(dataLength / 262144.0) * 2.0)
        Dim storedOffset = startPosition - dataOffset
        ' A negative offset means the checksum would lie before the stream start, so no hash
        ' comparison is possible.
        If storedOffset < 0L Then
            If Not IsHeaderValid() Then
                failed = True
            ElseIf Not IsPayloadKnown() Then
                failed = True
            Else
                failed = False
            End If

            Return
        End If

        sourceReader.BaseStream.Seek(storedOffset, SeekOrigin.Begin)
        storedChecksum = sourceReader.ReadUInt32BE()
        If storedChecksum = 0UI Then
            If Not IsHeaderValid() Then
                failed = True
            ElseIf Not IsPayloadKnown() Then
                failed = True
            Else
                failed = False
            End If

            Return
        End If

        ' After the 4-byte checksum the stream is at storedOffset + 4, and the read stops 4 bytes
        ' short of nextCheck2, so the hash covers everything between the checksum and the
        ' dataLength field. Example: storedOffset 994 and nextCheck2 1200 hash 198 bytes from 998
        ' to 1195, with dataLength at 1196.
        Dim data2 = sourceReader.ReadBytes(CInt(nextCheck2 - storedOffset - 8L))
        computedChecksum = JenkinsHash.Hash32(data2, CUInt(data2.Length))
        ' On a mismatch, the whole parse is repeated inside a record found near the start of the
        ' hashed data, at startPosition - dataOffset - dataLength.
        If storedChecksum <> computedChecksum Then
            Dim prevCheck = startPosition - dataOffset - dataLength
            If prevCheck < 0L Then
                If Not IsHeaderValid() Then
                    failed = True
                ElseIf Not IsPayloadKnown() Then
                    failed = True
                Else
                    failed = False
                End If

                Return
            End If

            Dim prevCheckPosition As Long
            Dim prevCheckData = ReadRecordAroundBoundary(prevCheck, prevCheckPosition)
            ' Also falls back when the stored checksum would lie outside the 1024-byte buffer,
            ' since it could not be read from it.
            If prevCheckData Is Nothing OrElse storedOffset - prevCheckPosition >= prevCheckData.Length Then
                If Not IsHeaderValid() Then
                    failed = True
                ElseIf Not IsPayloadKnown() Then
                    failed = True
                Else
                    failed = False
                End If

                Return
            End If

            ' Buffer offset 0 stands for absolute position prevCheckPosition, so startPosition -
            ' prevCheckPosition is the block start inside the buffer.
            ReadHeader(prevCheckData, startPosition - prevCheckPosition)
            If Not IsHeaderValid() Then
                failed = True
                Return
            End If

            ReadPayload(prevCheckData, startPosition - prevCheckPosition)
            If Not IsPayloadKnown() Then
                failed = True
                Return
            End If

            Using recordStream = New MemoryStream(prevCheckData)
                Using recordReader = New BinaryReader(recordStream)
                    ' The name block starts after the header, the payload and one terminator byte.
                    ' Example: relative start 100, version 2 and payloadLength 50 give 100 + 32 +
                    ' 50 + 1 = 183.
                    If headerVersion > 1UI Then
                        nextCheck = startPosition - prevCheckPosition + 32L + payloadLength + 1L
                    Else
                        nextCheck = startPosition - prevCheckPosition + 28L + payloadLength + 1L
                    End If

                    ' A start outside the buffer ends parsing as a success, and the header and
                    ' payload just read from the buffer are kept.
                    If nextCheck < 0L OrElse nextCheck >= prevCheckData.Length Then
                        failed = False
                        Return
                    End If

                    recordReader.BaseStream.Seek(nextCheck, SeekOrigin.Begin)
                    ReadNameBlock(nextCheck, recordReader)
                    dataLength = 0UI
                    If nameBlockLength = 0UI Then
                        failed = False
                        Return
                    End If

                    recordReader.BaseStream.Seek(nextCheck, SeekOrigin.Begin)
                    nameBlock = recordReader.ReadBytes(CInt(nameBlockLength))
                    dataLength = recordReader.ReadUInt32BE()
                    ' The position inside the buffer is turned back into an absolute stream
                    ' position so it can be compared with storedOffset.
                    nextCheck2 = prevCheckPosition + recordReader.BaseStream.Position
                End Using
            End Using

            dataOffset = CUInt(4.0 + Math.Ceiling(dataLength / 262144.0) * 2.0)
            storedOffset = startPosition - dataOffset
            If storedOffset <= 0L Then
                failed = False
                Return
            End If

            ' Reads the checksum from the buffer rather than the stream, so the restored trailing
            ' bytes are the ones seen.
            storedChecksum = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(prevCheckData, CInt(storedOffset - prevCheckPosition)))
            If storedChecksum = 0UI Then
                failed = False
                Return
            End If

            ' Copies the span after the checksum from the buffer, starting 4 bytes past the
            ' checksum, as the first hash did, into the existing data2 array.
            Buffer.BlockCopy(prevCheckData, CInt(storedOffset - prevCheckPosition + 4L), data2, 0, CInt(nextCheck2 - storedOffset - 8L))
            computedChecksum = JenkinsHash.Hash32(data2, CUInt(data2.Length))
        End If

        ' Reached on a match or after the retry; failed becomes False either way, and both
        ' checksum values stay readable through their getters.
        failed = False
    End Sub

    ''' <summary>
    ''' offset lets the same layout be read from the start of the block or from inside a boundary
    ''' record.
    ''' </summary>
    Private Sub ReadHeader(data As Byte(), offset As Long)
        headerVersion = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 0L)))
        headerFlags = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 4L)))
        headerPadding = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 8L)))
        headerReserved = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 12L)))
        headerSeed = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 16L)))
        headerSize = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 20L)))
        payloadLength = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 24L)))
        If headerVersion > 1UI Then
            headerExtension = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(data, CInt(offset + 28L)))
        End If
    End Sub

    ''' <summary>
    ''' Accepts header versions 0 to 3 and flag values below 1048576; nothing else is checked.
    ''' </summary>
    Private Function IsHeaderValid() As Boolean
        If headerVersion > 3UI Then Return False
        If headerFlags >= 1048576UI Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Payload starts right after the 28- or 32-byte header. Clamping happens only when header plus
    ''' payload exceeds the buffer and the buffer is not exactly header + payload + 1. Example:
    ''' 100-byte buffer, version 1, payloadLength 90 gives 119 ≠ 100 and 118 &gt; 100, so
    ''' payloadLength becomes 72.
    ''' </summary>
    Private Sub ReadPayload(data As Byte(), offset As Long)
        Dim constantOffset = If(headerVersion > 1UI, 32, 28)
        If constantOffset + payloadLength + 1L <> data.Length AndAlso constantOffset + payloadLength > data.Length Then
            payloadLength = CUInt(data.Length - constantOffset)
        End If

        payload = New Byte(CInt(payloadLength - 1L)) {}
        Array.Copy(data, constantOffset + offset, payload, 0L, payloadLength)
    End Sub

    ''' <summary>
    ''' The first marker is a case-sensitive substring test and the second ignores case. Only the
    ''' second sets hasAlternateMarker, which nothing here resets, and that flag lets Parse continue
    ''' when there is no name block.
    ''' </summary>
    Private Function IsPayloadKnown() As Boolean
        Dim d = Encoding.GetEncoding(28591).GetString(payload)
        If d.Contains(StringResources2.GetString(-1982323896)) Then Return True
        If d.IndexOf(StringResources2.GetString(-1982303274), StringComparison.InvariantCultureIgnoreCase) >= 0 Then
            hasAlternateMarker = True
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Each accepted entry is a pair: a string of at most 128 characters that passes the prefix and
    ''' URI-character tests, then a second string of up to 8192 characters. The length is measured
    ''' from the real stream position, so callers may pass an approximate start.
    ''' </summary>
    Private Sub ReadNameBlock(startPosition As Long, reader As BinaryReader)
        If startPosition <> reader.BaseStream.Position Then
            startPosition = reader.BaseStream.Position
        End If

        nameBlockLength = 0UI
        While True
            Dim text = reader.ReadNullTerminatedAnsiString(28591, 128)
            Dim errorMessage As String = Nothing
            ' The string must be non-empty and must not end at the end of the stream. It also must
            ' hold no invalid URI characters and must start, using ordinal comparison, with one of
            ' eleven prefixes.
            If Not String.IsNullOrEmpty(text) AndAlso reader.BaseStream.Position <> reader.BaseStream.Length AndAlso Not text.ContainsInvalidUriChars(errorMessage) AndAlso (text.StartsWith(StringResources2.GetString(-1982303294), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303245), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303261), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303469), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303487), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303434), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303399), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303413), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303418), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303370), StringComparison.Ordinal) OrElse text.StartsWith(StringResources2.GetString(-1982303386), StringComparison.Ordinal)) Then
                ' A missing second string, or one that reaches the end of the stream, discards all
                ' pairs already accepted, not just the current one.
                If reader.ReadNullTerminatedAnsiString(28591, 8192) Is Nothing OrElse reader.BaseStream.Position = reader.BaseStream.Length Then
                    nameBlockLength = 0UI
                    Return
                End If

                ' The length grows to include each complete pair, and the loop stops at the first
                ' string that fails the test.
                nameBlockLength = CUInt(reader.BaseStream.Position - startPosition)
                Continue While
            End If

            Exit While
        End While
    End Sub

    ''' <summary>
    ''' Looks for a record with the expected signature at a 512-aligned position just before seekTo
    ''' and returns 1024 bytes of it. Buffer offset 0 matches checkPosition, and Nothing means no
    ''' record was found. A record at position 0 can never be returned, because 0 is also the
    ''' not-found value.
    ''' </summary>
    Private Function ReadRecordAroundBoundary(seekTo As Long, ByRef checkPosition As Long) As Byte()
        checkPosition = 0L
        Dim fileContent As Byte()
        ' An aligned seekTo tests only the block 512 bytes earlier. Example: 1536 tests 1024,
        ' while 1300 tests 1300 - 276 = 1024 and then 512.
        If seekTo Mod 512L = 0L Then
            checkPosition = seekTo - 512L
            If checkPosition < 0L Then
                Return Nothing
            End If

            sourceReader.BaseStream.Seek(checkPosition, SeekOrigin.Begin)
            If Not HasFileSignature(checkPosition) Then
                checkPosition = 0L
            End If
        Else
            checkPosition = seekTo - seekTo Mod 512L
            If checkPosition < 0L Then
                Return Nothing
            End If

            sourceReader.BaseStream.Seek(checkPosition, SeekOrigin.Begin)
            If Not HasFileSignature(checkPosition) Then
                checkPosition -= 512L
                If checkPosition < 0L Then
                    Return Nothing
                End If

                sourceReader.BaseStream.Seek(checkPosition, SeekOrigin.Begin)
                If Not HasFileSignature(checkPosition) Then
                    checkPosition = 0L
                End If
            End If
        End If

        If checkPosition = 0L Then
            fileContent = Nothing
        ElseIf sourceReader.BaseStream.Length - sourceReader.BaseStream.Position < 1020L Then
            fileContent = Nothing
        Else
            fileContent = New Byte(1023) {}
            ' The bytes go in at index 4, so buffer indices match record offsets; the 4 signature
            ' bytes are left as zeros.
            Buffer.BlockCopy(sourceReader.ReadBytes(1020), 0, fileContent, 4, 1020)
            Dim usaForwardOffset = BitConverter.ToUInt16(fileContent, 4)
            Dim usaEntryCount = BitConverter.ToUInt16(fileContent, 6)
            ' The offset and count at record offsets 4 and 6 must give exactly three 2-byte
            ' entries that lie inside the buffer.
            If usaEntryCount <> 3 OrElse usaForwardOffset + usaEntryCount * 2 > fileContent.Length Then
                fileContent = Nothing
                Return fileContent
            End If

            Dim usaData = New UShort(usaEntryCount - 1 + 1 - 1) {}
            Dim cnt As Integer
            For cnt = 0 To usaEntryCount - 1
                usaData(cnt) = BitConverter.ToUInt16(fileContent, usaForwardOffset + cnt * 2)
            Next

            ' If the last two bytes of each 512-byte half equal entry 0, they are replaced, in
            ' little-endian order, with entry 1 for the first half and entry 2 for the second.
            If BitConverter.ToUInt16(fileContent, 510) = usaData(0) Then
                fileContent(510) = CByte(usaData(1) And 255US)
                fileContent(511) = CByte((usaData(1) And 65280US) >> 8)
            End If

            If BitConverter.ToUInt16(fileContent, 1022) = usaData(0) Then
                fileContent(1022) = CByte(usaData(2) And 255US)
                fileContent(1023) = CByte((usaData(2) And 65280US) >> 8)
            End If
        End If

        Return fileContent
    End Function

    ''' <summary>
    ''' Reads four bytes at the current position and compares them with fixed values. The stream
    ''' advances by 4 whether or not they match, which the caller relies on.
    ''' </summary>
    Private Function HasFileSignature(position As Long) As Boolean
        Dim signature = sourceReader.ReadBytes(4)
        If signature(0) <> 70 OrElse signature(1) <> 73 OrElse signature(2) <> 76 OrElse signature(3) <> 69 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Only the first 5120 bytes are matched against recordPattern, but CanRead must still see the
    ''' full recordLength. The byte right after the record must be zero. Any exception, such as a
    ''' seek past the end, gives False.
    ''' </summary>
    Private Shared Function IsValidRecord(reader As BinaryReader, recordLength As UInteger) As Boolean
        Try
            If recordLength = 0UI Then Return False
            Dim originalPosition = reader.BaseStream.Position
            Dim length = CInt(recordLength)
            If length > 5120 Then
                length = 5120
            End If

            If Not reader.CanRead(CInt(recordLength)) Then Return False
            Dim record = reader.ReadBytes(length)
            Dim text = latin1.GetString(record)
            If Not recordPattern.IsMatch(text) Then
                Log.Verbose(StringResources2.GetString(-1982304109), text)
                Return False
            End If

            ' Seeks from the saved position rather than continuing, because the capped read may
            ' have stopped short of the record's end.
            reader.BaseStream.Seek(originalPosition + recordLength, SeekOrigin.Begin)
            If reader.ReadByte() <> 0 Then Return False
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds a new case-insensitive regex check from a resource pattern, separate from
    ''' recordPattern.
    ''' </summary>
    Private Shared Function IsValidRecord(data As Byte()) As Boolean
        Dim dataText = Encoding.GetEncoding(28591).GetString(data)
        Return Regex.IsMatch(dataText, StringResources2.GetString(-1982304091), RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Each regex group's text is turned back into 4 bytes through Latin-1 and passed through
    ''' SwapEndian, as the header fields are. The first value chooses the header size and the second
    ''' is the record length.
    ''' </summary>
    Public Shared Function TryReadEntry(reader As BinaryReader, ByVal match As Match, parent As ArtifactDescriptor) As Boolean
        Dim dataLength = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(Encoding.GetEncoding(28591).GetBytes(match.Groups(1).Value), 0))
        Dim recordLength = RENLAVO.Utilities.BitConverter.SwapEndian(BitConverter.ToUInt32(Encoding.GetEncoding(28591).GetBytes(match.Groups(2).Value), 0))
        ' Mirrors the header layout: a first value above 1 places the record after a 32-byte
        ' header, otherwise after a 28-byte one, measured from parent.GetTimestamp().
        If dataLength > 1UI Then
            reader.BaseStream.Seek(parent.GetTimestamp() + 32L, SeekOrigin.Begin)
        Else
            reader.BaseStream.Seek(parent.GetTimestamp() + 28L, SeekOrigin.Begin)
        End If

        If Not IsValidRecord(reader.ReadBytes(CInt(recordLength))) Then Return False
        If reader.ReadByte() <> 0 Then Return False
        ' Records header plus record plus terminator. Example: first value 2 and recordLength 100
        ' give 32 + 100 + 1 = 133.
        If dataLength > 1UI Then
            parent.SetVersion(32 + CInt(recordLength) + 1)
        Else
            parent.SetVersion(28 + CInt(recordLength) + 1)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the version at the entry start and the length at offset 24 (4 + 20 skipped bytes), the
    ''' same positions ReadHeader uses. SetVersion runs before validation, so the parent keeps the
    ''' length even when IsValidRecord returns False.
    ''' </summary>
    Public Shared Function TryReadVersionedEntry(reader As BinaryReader, ByVal match As Match, parent As ArtifactDescriptor) As Boolean
        reader.BaseStream.Seek(parent.GetTimestamp(), SeekOrigin.Begin)
        Dim dataLength = reader.ReadUInt32BE()
        reader.BaseStream.Seek(20L, SeekOrigin.Current)
        Dim recordLength = reader.ReadUInt32BE()
        ' Only versions 1, 2 and 3 are accepted, which is narrower than IsHeaderValid, where 0
        ' also passes.
        Select Case dataLength
            Case 1UI
                reader.BaseStream.Seek(parent.GetTimestamp() + 28L, SeekOrigin.Begin)
                parent.SetVersion(28 + CInt(recordLength) + 1)
                Exit Select
            Case 2UI, 3UI
                reader.BaseStream.Seek(parent.GetTimestamp() + 32L, SeekOrigin.Begin)
                parent.SetVersion(32 + CInt(recordLength) + 1)
                Exit Select
            Case Else
                Log.Warning(StringResources2.GetString(-1982304012), dataLength)
                Return False
        End Select

        Return IsValidRecord(reader, recordLength)
    End Function
End Class

<Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")>
<Global.System.Diagnostics.DebuggerNonUserCode>
Friend NotInheritable Class ErrorMessages
    Private Shared resourceMan As ResourceManager

    Private Shared resourceCulture As CultureInfo

    ''' <summary>
    ''' Creates the ResourceManager on first use and reuses it after that; the base name comes from
    ''' StringResources2.
    ''' </summary>
    Friend Shared Function GetResourceManager() As ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp = New ResourceManager(StringResources2.GetString(-1982297638), GetType(ErrorMessages).Assembly)
            resourceMan = temp
        End If

        Return resourceMan
    End Function

    ''' <summary>
    ''' A Nothing culture makes ResourceManager.GetString use the current UI culture.
    ''' </summary>
    Friend Shared Function GetResourceCulture() As CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetResourceCulture(value As CultureInfo)
        resourceCulture = value
    End Sub

    ''' <summary>
    ''' Each GetMessage function looks up one resource key with the shared culture, so changing
    ''' SetResourceCulture affects all later lookups.
    ''' </summary>
    Friend Shared Function GetMessage01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297641), resourceCulture)
    End Function

    Friend Shared Function GetMessage02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297611), resourceCulture)
    End Function

    Friend Shared Function GetMessage03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297825), resourceCulture)
    End Function

    Friend Shared Function GetMessage04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297807), resourceCulture)
    End Function

    Friend Shared Function GetMessage05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297775), resourceCulture)
    End Function

    Friend Shared Function GetMessage06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297729), resourceCulture)
    End Function

    Friend Shared Function GetMessage07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297757), resourceCulture)
    End Function

    Friend Shared Function GetMessage08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269801), resourceCulture)
    End Function

    Friend Shared Function GetMessage09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269770), resourceCulture)
    End Function

    Friend Shared Function GetMessage10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269740), resourceCulture)
    End Function

    Friend Shared Function GetMessage11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269697), resourceCulture)
    End Function

    Friend Shared Function GetMessage12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269722), resourceCulture)
    End Function

    Friend Shared Function GetMessage13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269945), resourceCulture)
    End Function

    Friend Shared Function GetMessage14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269910), resourceCulture)
    End Function

    Friend Shared Function GetMessage15() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269872), resourceCulture)
    End Function

    Friend Shared Function GetMessage16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269826), resourceCulture)
    End Function

    Friend Shared Function GetMessage17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269541), resourceCulture)
    End Function

    Friend Shared Function GetMessage18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269512), resourceCulture)
    End Function

    Friend Shared Function GetMessage19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269535), resourceCulture)
    End Function

    Friend Shared Function GetMessage20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269484), resourceCulture)
    End Function

    Friend Shared Function GetMessage21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269451), resourceCulture)
    End Function

    Friend Shared Function GetMessage22() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269680), resourceCulture)
    End Function

    Friend Shared Function GetMessage23() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269646), resourceCulture)
    End Function

    Friend Shared Function GetMessage24() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269658), resourceCulture)
    End Function

    Friend Shared Function GetMessage25() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269622), resourceCulture)
    End Function

    Friend Shared Function GetMessage26() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269570), resourceCulture)
    End Function

    Friend Shared Function GetMessage27() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270311), resourceCulture)
    End Function

    Friend Shared Function GetMessage28() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270326), resourceCulture)
    End Function

    Friend Shared Function GetMessage29() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270294), resourceCulture)
    End Function

    Friend Shared Function GetMessage30() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270261), resourceCulture)
    End Function

    Friend Shared Function GetMessage31() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270230), resourceCulture)
    End Function

    Friend Shared Function GetMessage32() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270448), resourceCulture)
    End Function

    Friend Shared Function GetMessage33() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270460), resourceCulture)
    End Function

    Friend Shared Function GetMessage34() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270422), resourceCulture)
    End Function

    Friend Shared Function GetMessage35() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270388), resourceCulture)
    End Function

    Friend Shared Function GetMessage36() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270367), resourceCulture)
    End Function

    Friend Shared Function GetMessage37() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270072), resourceCulture)
    End Function

    Friend Shared Function GetMessage38() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270032), resourceCulture)
    End Function

    Friend Shared Function GetMessage39() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269991), resourceCulture)
    End Function

    Friend Shared Function GetMessage40() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270002), resourceCulture)
    End Function

    Friend Shared Function GetMessage41() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269968), resourceCulture)
    End Function

    Friend Shared Function GetMessage42() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270179), resourceCulture)
    End Function

    Friend Shared Function GetMessage43() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270206), resourceCulture)
    End Function

    Friend Shared Function GetMessage44() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270166), resourceCulture)
    End Function

    Friend Shared Function GetMessage45() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270126), resourceCulture)
    End Function

    Friend Shared Function GetMessage46() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270084), resourceCulture)
    End Function

    Friend Shared Function GetMessage47() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270105), resourceCulture)
    End Function

    Friend Shared Function GetMessage48() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270836), resourceCulture)
    End Function

    Friend Shared Function GetMessage49() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270803), resourceCulture)
    End Function

    Friend Shared Function GetMessage50() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270766), resourceCulture)
    End Function

    Friend Shared Function GetMessage51() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270736), resourceCulture)
    End Function

    Friend Shared Function GetMessage52() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270952), resourceCulture)
    End Function

    Friend Shared Function GetMessage53() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270975), resourceCulture)
    End Function

    Friend Shared Function GetMessage54() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270936), resourceCulture)
    End Function

    Friend Shared Function GetMessage55() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270891), resourceCulture)
    End Function

    Friend Shared Function GetMessage56() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270855), resourceCulture)
    End Function

    Friend Shared Function GetMessage57() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270879), resourceCulture)
    End Function

    Friend Shared Function GetMessage58() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270569), resourceCulture)
    End Function

    Friend Shared Function GetMessage59() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270534), resourceCulture)
    End Function

    Friend Shared Function GetMessage60() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270546), resourceCulture)
    End Function

    Friend Shared Function GetMessage61() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270509), resourceCulture)
    End Function
End Class

''' <summary>
''' Stores the start node's parent when constructed; after the traversal, FinalizeOperation sets
''' that parent's value in checkColumn from the two counters.
''' </summary>
Friend NotInheritable Class ParentCheckOperation
    Inherits TreeListOperation

    Private startNode As TreeListNode
    Private parentNode As TreeListNode

    Private checkColumn As TreeListColumn

    Private setCheckedIfChildrenAreChecked As Boolean

    Private checkedCount As Integer

    Private uncheckedCount As Integer

    Public Sub New(node As TreeListNode, column As TreeListColumn, setChecked As Boolean)
        startNode = node
        checkColumn = column
        setCheckedIfChildrenAreChecked = setChecked
        parentNode = node.ParentNode
        checkedCount = 0
        uncheckedCount = 0
    End Sub

    ''' <summary>
    ''' Returning True makes the traversal go down into every child subtree.
    ''' </summary>
    Public Overrides Function NeedsVisitChildren(node As TreeListNode) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' All-checked sets True, all-unchecked sets False, and any mix sets Nothing. With both
    ''' counters at zero, the last branch applies and the parent also gets Nothing. A root start
    ''' node has no parent, so nothing is set.
    ''' </summary>
    Public Overrides Sub FinalizeOperation()
        If parentNode IsNot Nothing Then
            If checkedCount > 0 AndAlso uncheckedCount = 0 Then
                parentNode.SetValue(checkColumn, True)
            ElseIf uncheckedCount > 0 AndAlso checkedCount = 0 Then
                parentNode.SetValue(checkColumn, False)
            Else
                parentNode.SetValue(checkColumn, Nothing)
            End If
        End If
    End Sub
End Class

Friend NotInheritable Class ColumnOrderResolver
    ''' <summary>
    ''' Returns 1 when record 1's raw value is empty or absent, otherwise 2 when record 2's is,
    ''' otherwise -1; record 1 is checked first.
    ''' </summary>
    Friend Shared Function GetColumnOrder(ByVal table As TableParser) As Integer
        Dim firstValue As String = If(table.GetRecords().HasIndexOf(1), CStr(table.GetRecords()(1).GetRawValue()), Nothing)
        Dim secondValue As String = If(table.GetRecords().HasIndexOf(2), CStr(table.GetRecords()(2).GetRawValue()), Nothing)
        If String.IsNullOrEmpty(firstValue) Then
            Return 1
        End If

        If String.IsNullOrEmpty(secondValue) Then
            Return 2
        End If

        Return -1
    End Function
End Class

Friend NotInheritable Class TableSchema
    Inherits TableSchema3

    Private column As ColumnDefinition

    ''' <summary>
    ''' The base constructor receives 2 and 2048, then sort key 5 is set. Columns are added in a
    ''' fixed order, so their positions follow the order in DefineColumns.
    ''' </summary>
    Public Sub New()
        MyBase.New(2, 2048)
        SetSortKey(5)
        DefineColumns()
    End Sub

    ''' <summary>
    ''' Adds five columns: three string columns limited to lengths 1 to 8185, one default column
    ''' that allows only Null, and one integer column that allows Integer8, Integer16 or Constant1.
    ''' </summary>
    Private Sub DefineColumns()
        column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        column.GetValues().Add(SerialType.String)
        column.SetMinValue(1L)
        column.SetMaxValue(8185L)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        column.GetValues().Add(SerialType.String)
        column.SetMinValue(1L)
        column.SetMaxValue(8185L)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982327918))
        column.GetValues().Add(SerialType.String)
        column.SetMinValue(1L)
        column.SetMaxValue(8185L)
        AddColumn(column)
        ' The default flag is set before the column is assigned to the shared field, so it applies
        ' only to this fourth column.
        Dim defaultColumn = New ColumnDefinition(True, StringResources2.GetString(-1982327888))
        defaultColumn.SetDefault(True)
        column = defaultColumn
        column.GetValues().Add(SerialType.Null)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982327932))
        column.GetValues().Add(SerialType.Integer8)
        column.GetValues().Add(SerialType.Integer16)
        column.GetValues().Add(SerialType.Constant1)
        AddColumn(column)
    End Sub
End Class
