''' <summary>
''' Images are written by ewf-tools' ewfacquirestream from data the test makes, in a folder that is
''' removed after each test.
''' </summary>
Public Class ImageTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "RENLAVO.Sources.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' Random bytes with a run of zeros every 64 KiB, so that compression has something to do.
    ''' </summary>
    Private Shared Function MakeData(length As Integer) As Byte()
        Dim data(length - 1) As Byte
        Dim random As New Random(length)
        random.NextBytes(data)
        For start As Integer = 0 To length - 1 Step 65536
            Array.Clear(data, start, Math.Min(20000, length - start))
        Next
        Return data
    End Function

    ''' <summary>
    ''' Writes data with ewfacquirestream and returns the path of the first segment file.
    ''' </summary>
    Private Function Acquire(data As Byte(), name As String, ParamArray options As String()) As String
        Dim start As New ProcessStartInfo("ewfacquirestream", String.Join(" ", options) & " -C C-17 -D Description -E EV-3 -e Examiner -N Notes -q -t " & Path.Combine(_folder, name)) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using tool As Process = Process.Start(start)
            tool.StandardInput.BaseStream.Write(data, 0, data.Length)
            tool.StandardInput.Close()
            tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Assert.Equal(0, tool.ExitCode)
        End Using
        Return Path.Combine(_folder, name & ".E01")
    End Function

    Private Shared Function ReadAll(stream As Stream) As Byte()
        Dim result As New MemoryStream()
        stream.CopyTo(result, 10000)
        Return result.ToArray()
    End Function

    Private Shared Function HashText(algorithm As HashAlgorithm, data As Byte()) As String
        Return BitConverter.ToString(algorithm.ComputeHash(data)).Replace("-", String.Empty)
    End Function

    ''' <summary>
    ''' encase6 writes its case data in a UTF-16 header2 section, encase2 in an ASCII header
    ''' section with dates as "yyyy m d h m s".
    ''' </summary>
    <Theory>
    <InlineData("encase6", "fast")>
    <InlineData("encase6", "none")>
    <InlineData("encase2", "none")>
    Public Sub E01ReadsBackByteForByteWithItsCaseData(format As String, compression As String)
        Dim data = MakeData(300 * 512)
        Using image As New EvfStream(Acquire(data, "image", "-f", format, "-c", compression))
            Assert.Equal(CLng(data.Length), image.Length)
            Assert.Equal(data, ReadAll(image))
            Assert.Equal(HashText(MD5.Create(), data), image.MD5Hash)
            Assert.Equal(New String() {"C-17", "Description", "EV-3", "Examiner", "Notes"}, {image.CaseNumber, image.UniqueDescription, image.EvidenceNumber, image.Examiner, image.Notes})
            Assert.InRange(image.DateAcquired, DateTime.Now.AddDays(-1), DateTime.Now.AddDays(1))
            Assert.Equal(300L, image.TotalSectors)
            Assert.False(image.IsLogicalEvidence)
        End Using
    End Sub

    <Fact>
    Public Sub SegmentedE01IsReadAcrossItsSegmentFiles()
        Dim data = MakeData(5 * 1024 * 512)
        Dim first = Acquire(data, "split", "-c", "fast", "-d", "sha1", "-S", "1048576")
        Assert.True(File.Exists(Path.Combine(_folder, "split.E02")))
        Using image As New EvfStream(first)
            Assert.Equal(data, ReadAll(image))
            Assert.Equal(HashText(SHA1.Create(), data), image.SHA1Hash)
            ' Back from the last segment into the first, then across the boundary of the first two.
            Dim buffer(99999) As Byte
            For Each position As Integer In {2000000, 100, 1000000}
                image.Position = position
                Assert.Equal(buffer.Length, image.Read(buffer, 0, buffer.Length))
                Assert.Equal(data.Skip(position).Take(buffer.Length), buffer)
            Next
            ' A seek from the end, and a read after a chunk of 32 KiB that ReadChunk handed out.
            Assert.Equal(image.Length, image.Seek(0, SeekOrigin.End))
            Assert.Equal(data.Skip(32768).Take(32768), image.ReadChunk(1))
            Assert.Equal(100, image.Read(buffer, 0, 100))
            Assert.Equal(data.Skip(65536).Take(100), buffer.Take(100))
        End Using
    End Sub

    ''' <summary>
    ''' ewfacquirestream writes no logical evidence, so an image's signature and media type are
    ''' turned into those of an L01 (LVF, media type 14 in the volume section); it has no ltree.
    ''' </summary>
    <Fact>
    Public Sub LogicalEvidenceTakesItsLengthFromTheLastChunk()
        Dim data = MakeData(300 * 512)
        Dim image As Byte() = File.ReadAllBytes(Acquire(data, "files", "-c", "none"))
        Encoding.ASCII.GetBytes("LVF").CopyTo(image, 0)
        Dim section As Integer = 13
        Do Until Encoding.ASCII.GetString(image, section, 6) = "volume"
            section = CInt(BitConverter.ToInt64(image, section + 16))
        Loop
        image(section + 76) = 14
        Dim evidence As String = Path.Combine(_folder, "files.L01")
        File.WriteAllBytes(evidence, image)

        Using stream As New EvfStream(evidence)
            Assert.True(stream.IsLogicalEvidence)
            Assert.Equal(CLng(data.Length), stream.Length)
            Assert.Equal(data, ReadAll(stream))
            Assert.Null(stream.GetLVFFileIndex(0))
        End Using
    End Sub

    <Fact>
    Public Sub ZipStreamTracesOffsetsBackToItsFiles()
        Dim first = MakeData(1000)
        Dim second = MakeData(70000)
        Dim archive As String = Path.Combine(_folder, "archive.zip")
        Using zip As New ZipFile()
            zip.AddEntry("first.txt", first)
            zip.AddDirectoryByName("folder")
            zip.AddEntry("folder/second.bin", second)
            zip.Save(archive)
        End Using

        Using stream As New ZipStream(archive)
            Assert.Equal(first.Concat(second), ReadAll(stream))
            stream.Position = 1500
            Assert.Equal(second(500), CByte(stream.ReadByte()))
            Dim location As FileLocation = stream.GetFileLocation(1500)
            Assert.Equal("folder/second.bin", location.FilePath)
            Assert.Equal(500L, location.Offset)
            Assert.Null(stream.GetFileLocation(71000))
        End Using
    End Sub

    <Fact>
    Public Sub BrokenImagesRaiseTheReadersErrors()
        Dim data = MakeData(5 * 1024 * 512)
        Dim first = Acquire(data, "split", "-c", "none", "-S", "1048576")

        Dim truncated As String = Path.Combine(_folder, "truncated.E01")
        File.WriteAllBytes(truncated, File.ReadAllBytes(first).Take(600000).ToArray())
        Assert.IsType(Of EndOfStreamException)(Record.Exception(Function() New EvfStream(truncated)))

        Dim wrong As String = Path.Combine(_folder, "wrong.E01")
        File.WriteAllBytes(wrong, data.Take(4096).ToArray())
        Assert.Contains("Invalid file signature", Record.Exception(Function() New EvfStream(wrong)).Message)
        Assert.Contains("Invalid file signature", Record.Exception(Function() New Ex01Stream(first)).Message)

        File.Delete(Path.Combine(_folder, "split.E02"))
        Assert.IsType(Of FileNotFoundException)(Record.Exception(Function() New EvfStream(first)))
        Assert.IsType(Of FileNotFoundException)(Record.Exception(Function() New EvfStream(Path.Combine(_folder, "missing.E01"))))
    End Sub

End Class
