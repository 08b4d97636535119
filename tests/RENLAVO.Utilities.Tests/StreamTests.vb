Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports Common.Utilities.Compression
Imports RENLAVO.Utilities.DiscUtils
Imports RENLAVO.Utilities.DiscUtils.Ntfs
Imports RENLAVO.Utilities.DiscUtils.Ntfs.Adapters
Imports RENLAVO.Utilities.DiscUtils.Ntfs.Extensions

Public Class StreamTests

    Private Shared Function Filled(length As Integer, ParamArray marks As KeyValuePair(Of Integer, String)()) As Byte()
        Dim data(length - 1) As Byte
        For Each mark In marks
            Encoding.ASCII.GetBytes(mark.Value).CopyTo(data, mark.Key)
        Next
        Return data
    End Function

    <Fact>
    Public Sub SearchersFindPatternsAcrossWindows()
        Dim data = Filled(300000, New KeyValuePair(Of Integer, String)(30, "needle"), New KeyValuePair(Of Integer, String)(262140, "needle"), New KeyValuePair(Of Integer, String)(299990, "needle"))
        Dim stream As New MemoryStream(data)

        Dim searcher As New StreamSearcher(stream, 40, 299960) With {.BufferLength = 100000, .Overlap = 8}
        Assert.Equal(262140L, searcher.FindPattern("ne+dle"))
        Assert.Equal(-1L, New StreamSearcher(stream, 40, 262100) With {.BufferLength = 100000, .Overlap = 8}.FindPattern("needle"))
        Assert.Equal(30, New BufferedStreamSearcher(stream).IndexOfSequence(Encoding.ASCII.GetBytes("needle")))

        Dim advanced As New AdvancedStreamSearcher(New Regex("needle"), stream)
        Assert.True(advanced.Find())
        Assert.Equal(New Long() {30, 262140}, advanced.Hits)
        Assert.True(advanced.Find())
        Assert.Equal(2, advanced.StartIndex)
        Assert.Equal(New Long() {30, 262140, 299990}, advanced.Hits)
        Assert.False(advanced.Find())
    End Sub

    <Fact>
    Public Sub SearchersRejectRangesOutsideTheStream()
        Dim stream As New MemoryStream(New Byte(9) {})
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New StreamSearcher(stream, 10, 0))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New StreamSearcher(stream, 5, 6))
        Assert.Throws(Of ArgumentException)(Function() New StreamSearcher(New MemoryStream(), 0, 0))
        Assert.Throws(Of ArgumentException)(Function() New BufferedStreamSearcher(stream).IndexOfSequence(New Byte() {}))
    End Sub

    <Theory>
    <InlineData(New Byte() {&H44, &H61, &H62, &H63, &H64, 4, 0, &H80, &H58, &H59, &H5A, &H31, &H32, &H33, &H34, &H35}, "abcdabcdabcdXYZ12345")>
    <InlineData(New Byte() {&H14, &H61, 1, 0, &H80, &H31, &H32, &H33, &H34, &H35, &H36, &H37, &H38}, "aaaaaaaaa12345678")>
    Public Sub Lz4DecodesLiteralsAndMatches(block As Byte(), expected As String)
        For Each decode As Func(Of Byte(), Byte(), Integer, Integer, Integer, Integer) In {New Func(Of Byte(), Byte(), Integer, Integer, Integer, Integer)(AddressOf LZ4.LZ4_uncompress_safe32), AddressOf LZ4.LZ4_uncompress_safe64}
            Dim output(expected.Length - 1) As Byte
            Assert.Equal(block.Length, decode(block, output, 0, 0, output.Length))
            Assert.Equal(expected, Encoding.ASCII.GetString(output))
            Assert.True(decode(block.Take(block.Length - 3).ToArray(), output, 0, 0, output.Length) <= 0)
        Next
    End Sub

    <Fact>
    Public Sub ZLibInflatesToTheGivenLength()
        Dim text As Byte() = Encoding.ASCII.GetBytes(New String("x"c, 100) & "end")
        Dim deflated As New MemoryStream()
        deflated.Write({&H78, &H9C}, 0, 2)
        Using deflater As New DeflateStream(deflated, CompressionMode.Compress, True)
            deflater.Write(text, 0, text.Length)
        End Using
        Dim zlib As Byte() = deflated.ToArray()
        Assert.Equal(text, Compression.ZLib.Decompress(zlib, text.Length))
        Assert.Equal(text.Concat(New Byte(9) {}).ToArray(), Compression.ZLib.Decompress(zlib, text.Length + 10))
        Assert.Equal(New Byte(3) {}, Compression.ZLib.Decompress({&H78, &H9C, &HFF, &HFF, &HFF}, 4))
    End Sub

    <Fact>
    Public Sub SegmentedAndSubStreamsJoinAndCutRanges()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Try
            For i As Integer = 1 To 3
                IO.File.WriteAllBytes(Path.Combine(folder, $"disk.{i:000}"), Enumerable.Repeat(CByte(i), 100).ToArray())
            Next
            Using joined As New SegmentedStream(Path.Combine(folder, "disk.001"))
                Assert.Equal(300L, joined.Length)
                Dim buffer(149) As Byte
                joined.Seek(90, SeekOrigin.Begin)
                Assert.Equal(150, joined.Read(buffer, 0, 150))
                Assert.Equal(New Byte() {1, 2, 3}, {buffer(9), buffer(10), buffer(149)})
                Assert.Equal(296L, joined.Seek(-4, SeekOrigin.End))

                Dim part As New SubStream(joined, 95, 10)
                Assert.Equal(New Byte() {1, 1, 1, 1, 1, 2, 2, 2, 2, 2}, part.ToArray())
                Assert.Equal(0, part.Read(buffer, 0, 5))
                Assert.Throws(Of ArgumentException)(Function() New SubStream(joined, 295, 10))
            End Using
            For Each name In {"a.s00", "a.s01", "b.S01", "b.S02"}
                IO.File.WriteAllBytes(Path.Combine(folder, name), New Byte(9) {})
            Next
            For Each first In {"a.s00", "b.S01"}
                Using joined As New SegmentedStream(Path.Combine(folder, first))
                    Assert.Equal(20L, joined.Length)
                End Using
            Next
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub SubBufferAndExtentsMapPositions()
        Dim parent As New Global.DiscUtils.Streams.StreamBuffer(New MemoryStream(Enumerable.Range(0, 200).Select(Function(i) CByte(i)).ToArray()), Global.DiscUtils.Streams.Ownership.None)
        Dim view As New SubBuffer(parent, 100, 50)
        Dim data(9) As Byte
        Assert.Equal(5, view.Read(45, data, 0, 10))
        Assert.Equal(145, data(0))
        Assert.Equal(0, view.Read(50, data, 0, 1))
        Assert.Equal(50, DiscUtils.Utilities.ReadAll(view).Length)
        Assert.Equal(12L, DiscUtils.Utilities.RoundUp(10L, 4L))
        Assert.Equal(12, DiscUtils.Utilities.RoundUp(10, 4))
        Assert.Throws(Of ArgumentException)(Function() New SubBuffer(parent, 180, 50))

        Dim extents As New StreamExtents From {New Global.DiscUtils.Streams.StreamExtent(0, 100), New Global.DiscUtils.Streams.StreamExtent(100, 50)}
        Dim id As Integer = 0
        Assert.Equal(20L, extents.GetExtentOffset(120, id))
        Assert.Equal(1, id)
        id = 0
        Assert.Equal(-1L, extents.GetExtentOffset(150, id))
    End Sub

    ''' <summary>
    ''' A resident attribute record: header, optional UTF-16 name, value.
    ''' </summary>
    Private Shared Function Attribute(type As AttributeType, value As Byte(), Optional name As String = "") As Byte()
        Dim nameBytes = Encoding.Unicode.GetBytes(name)
        Dim valueOffset As Integer = 24 + nameBytes.Length
        Dim length As Integer = ((valueOffset + value.Length + 7) \ 8) * 8
        Dim record(length - 1) As Byte
        System.BitConverter.GetBytes(CUInt(type)).CopyTo(record, 0)
        System.BitConverter.GetBytes(length).CopyTo(record, 4)
        record(9) = CByte(name.Length)
        System.BitConverter.GetBytes(24US).CopyTo(record, 10)
        System.BitConverter.GetBytes(value.Length).CopyTo(record, 16)
        System.BitConverter.GetBytes(CUShort(valueOffset)).CopyTo(record, 20)
        nameBytes.CopyTo(record, 24)
        value.CopyTo(record, valueOffset)
        Return record
    End Function

    ''' <summary>
    ''' A 1024-byte file record with its update sequence applied to both sectors.
    ''' </summary>
    Private Shared Function FileRecordBytes(ParamArray attributes As Byte()()) As Byte()
        Dim data(1023) As Byte
        Encoding.ASCII.GetBytes("FILE").CopyTo(data, 0)
        System.BitConverter.GetBytes(&H30US).CopyTo(data, 4)
        System.BitConverter.GetBytes(3US).CopyTo(data, 6)
        System.BitConverter.GetBytes(&H38US).CopyTo(data, &H14)
        Dim position As Integer = &H38
        For Each a In attributes
            a.CopyTo(data, position)
            position += a.Length
        Next
        System.BitConverter.GetBytes(&HFFFFFFFFUI).CopyTo(data, position)
        data(&H30) = 7
        For Each sectorEnd In {510, 1022}
            data(&H32 + (sectorEnd \ 512) * 2) = data(sectorEnd)
            data(&H33 + (sectorEnd \ 512) * 2) = data(sectorEnd + 1)
            data(sectorEnd) = 7
            data(sectorEnd + 1) = 0
        Next
        Return data
    End Function

    <Fact>
    Public Sub FileRecordGivesTypedAttributesAndAttributeList()
        Dim created As Long = New Date(2024, 2, 3, 4, 5, 6).ToFileTimeUtc()
        Dim info(47) As Byte
        System.BitConverter.GetBytes(created).CopyTo(info, 0)
        System.BitConverter.GetBytes(CUInt(IO.FileAttributes.Hidden)).CopyTo(info, 32)
        Dim fileName(65 + 2 * 5) As Byte
        System.BitConverter.GetBytes(5UL Or (1UL << 48)).CopyTo(fileName, 0)
        System.BitConverter.GetBytes(created).CopyTo(fileName, 8)
        fileName(64) = 5
        Encoding.Unicode.GetBytes("a.txt").CopyTo(fileName, 66)
        Dim objectId = Guid.NewGuid()
        Dim listEntry = Function(type As AttributeType, fileRecord As ULong)
                            Dim bytes(31) As Byte
                            System.BitConverter.GetBytes(CUInt(type)).CopyTo(bytes, 0)
                            System.BitConverter.GetBytes(32US).CopyTo(bytes, 4)
                            bytes(7) = 26
                            System.BitConverter.GetBytes(fileRecord).CopyTo(bytes, 16)
                            Return bytes
                        End Function
        Dim list = listEntry(AttributeType.Data, 40UL).Concat(listEntry(AttributeType.FileName, 12UL)).Concat(New Byte(7) {}).ToArray()

        Dim data = FileRecordBytes(Attribute(AttributeType.StandardInformation, info), Attribute(AttributeType.AttributeList, list), Attribute(AttributeType.FileName, fileName),
                                   Attribute(AttributeType.ObjectId, objectId.ToByteArray()), Attribute(AttributeType.Data, {1, 2, 3}, "$Max"))
        Dim record As New FileRecord(512)
        record.FromBytes(data, 0)
        Assert.Equal(5, record.Attributes.Count)
        Assert.Equal("$Max", record.Attributes(4).Name)
        Assert.False(record.Attributes(4).IsNonResident)

        Dim entry As New MftEntryInfoAdapter(New MasterFileTableEntry(record))
        Assert.Equal("a.txt", entry.FileNameAttribute.FileName)
        Assert.Equal(5UL, entry.FileNameAttribute.ParentDirectory)
        Assert.Equal(New Date(2024, 2, 3, 4, 5, 6), entry.StandardInformationAttribute.CreationTime)
        Assert.Equal(IO.FileAttributes.Hidden, entry.StandardInformationAttribute.FileAttributes)
        Assert.Equal(objectId, entry.ObjectIdAttribute.ObjectId)

        Dim attributeList = DirectCast(entry.Entry.Attributes(1), AttributeListAttribute)
        Assert.Equal(New AttributeType() {AttributeType.Data, AttributeType.FileName}, attributeList.Entries.Select(Function(e) e.AttributeType).ToArray())
        Assert.Equal(New ULong() {40, 12}, attributeList.Entries.Select(Function(e) e.BaseFileRecord).ToArray())
    End Sub

    <Fact>
    Public Sub FileRecordWithoutSignatureIsRefusedAndFinderLocatesRecordStart()
        Dim data = FileRecordBytes(Attribute(AttributeType.Data, {1}, "$Max"))
        Assert.Throws(Of InvalidDataException)(Sub() Call New FileRecord(512).FromBytes(New Byte(1023) {}, 0))

        Dim image = New Byte(2047) {}.Concat(data).ToArray()
        Assert.Equal(2048L, New MftRecordFinder(New BinaryReader(New MemoryStream(image)), 2048 + 300).FindRecordStart())
        Assert.Equal(-1L, New MftRecordFinder(New BinaryReader(New MemoryStream(image)), 1500).FindRecordStart())
    End Sub

    <Fact>
    Public Sub CompoundFileInsideAnImageListsEntriesAndReachesItsLastSector()
        Dim file As New MemoryStream()
        Using root = OpenMcdf.RootStorage.Create(file, OpenMcdf.Version.V3, OpenMcdf.StorageModeFlags.LeaveOpen)
            Using stream = root.CreateStorage("tabs").CreateStream("page")
                stream.Write(Filled(5000), 0, 5000)
            End Using
        End Using
        Dim image As Byte() = New Byte(999) {}.Concat(file.ToArray()).Concat(New Byte(4095) {}).ToArray()

        Dim compound As New OLE.CompoundFile(New MemoryStream(image, False), 1000)
        Assert.Equal(file.Length, compound.PhysicalLength)
        Assert.Equal(1000L, compound.StreamOffset)
        Assert.Equal(New OLE.STGType() {OLE.STGType.Root, OLE.STGType.Storage, OLE.STGType.Stream}, compound.DirectoryEntries.Select(Function(e) e.Type).ToArray())
        Using page = compound.GetStream(compound.DirectoryEntries(2))
            Assert.Equal(5000L, page.Length)
        End Using
        Assert.Throws(Of InvalidDataException)(Function() New OLE.CompoundFile(New MemoryStream(image), 999))
    End Sub

End Class
