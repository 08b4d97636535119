Public Class SourceTypeTests

    <Theory>
    <InlineData("\\.\PHYSICALDRIVE1", SourceType.DiskStream)>
    <InlineData("/cases/disk.E01", SourceType.EvfStream)>
    <InlineData("disk.s01", SourceType.SegmentedStream)>
    <InlineData("disk.dd", SourceType.SingleStream)>
    <InlineData("disk.Ex01", SourceType.Ex01Stream)>
    <InlineData("files.L01", SourceType.L01Stream)>
    <InlineData("files.lx01", SourceType.Lx01Stream)>
    <InlineData("files.ad1", SourceType.Ad01Stream)>
    <InlineData("files.tar", SourceType.TarStream)>
    <InlineData("files.7z", SourceType.ZipStream)>
    <InlineData("notes.txt", SourceType.Unknown)>
    Public Sub SourceTypeIsToldFromThePath(path As String, expected As SourceType)
        Assert.Equal(expected, SourceIdentifier.GetSourceType(path))
    End Sub

    ''' <summary>
    ''' The extensions themselves are built from hidden formats; what is visible is what the helper
    ''' refuses.
    ''' </summary>
    <Fact>
    Public Sub ExtensionHelperRefusesWhatItCannotName()
        Assert.Throws(Of NotSupportedException)(Function() ExtensionHelper.GetFileExtension(1, ImageType.Unknown))
        Assert.Throws(Of InvalidImageException)(Function() ExtensionHelper.GetFileExtension(-1, ".E01"))
        Assert.Throws(Of ArgumentException)(Function() ExtensionHelper.GetFileExtension(1, " "))
        Assert.Equal(String.Empty, ExtensionHelper.GetFileExtension(1, ".unknown"))
    End Sub

End Class
