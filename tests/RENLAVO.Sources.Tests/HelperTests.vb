Public Class HelperTests

    ''' <summary>
    ''' Compression.ZLib calls zlib.dll, which RENLAVO.Sources.dll.config maps to libz.so.1.
    ''' </summary>
    <Fact>
    Public Sub ZLibInflatesThroughTheNativeLibrary()
        Dim data As Byte() = Enumerable.Range(0, 200000).Select(Function(i) CByte((i \ 100) Mod 251)).ToArray()
        Dim packed As Byte() = Ionic.Zlib.ZlibStream.CompressBuffer(data)
        Assert.Equal(data, Compression.ZLib.Decompress(packed, data.Length))
        Assert.Equal(data.Take(1000), Compression.ZLib.Decompress(packed, 1000))
    End Sub

    <Fact>
    Public Sub HashesAreWrittenAsLowercaseHexUnlessEmpty()
        Assert.Equal("ab01", HashHelper.HashBytesToString(New Byte() {&HAB, 1}))
        Assert.Equal("<Not enough information available>", HashHelper.HashBytesToString(Nothing))
        Assert.Equal("<Not enough information available>", HashHelper.GuidBytesToString(New Byte(15) {}))
        Assert.True(HashHelper.IsNullOrEmpty("0000"))
        Assert.False(HashHelper.IsNullOrEmpty("0a00"))
    End Sub

End Class
