''' <summary>
''' Opens a job's source for the run, through the stream that its source type reads: EVF images
''' (E01, L01), EVF2 images (Ex01, Lx01), zip archives, raw images split into
''' numbered segments, disks, and plain files.
''' </summary>
Friend NotInheritable Class SourceReaderFactory

    ''' <summary>
    ''' The types group as SourceValidator checks them: those that EvfImageReader checks are read by
    ''' EvfStream, those that ImageFileChecker checks by Ex01Stream. Any other type is read as a
    ''' plain file.
    ''' </summary>
    Friend Shared Function OpenReader(path As String, type As RENLAVO.Sources.SourceType) As IO.BinaryReader
        Select Case type
            Case RENLAVO.Sources.SourceType.Ewf, RENLAVO.Sources.SourceType.Ex01, RENLAVO.Sources.SourceType.L01
                Return New IO.BinaryReader(New RENLAVO.Utilities.DiscUtils.EvfStream(path))
            Case RENLAVO.Sources.SourceType.VmdkFile, RENLAVO.Sources.SourceType.VmdkDirectory, RENLAVO.Sources.SourceType.Lx01
                Return New IO.BinaryReader(New RENLAVO.Utilities.DiscUtils.Ex01Stream(path))
            Case RENLAVO.Sources.SourceType.Zip
                Return New IO.BinaryReader(New RENLAVO.Sources.Streams.Zip.ZipStream(path))
            Case RENLAVO.Sources.SourceType.SegmentedStream
                Return New IO.BinaryReader(New RENLAVO.Utilities.DiscUtils.SegmentedStream(path))
            Case RENLAVO.Sources.SourceType.PhysicalDisk
                Return New IO.BinaryReader(New RENLAVO.Utilities.DiscUtils.DiskStream(path))
            Case Else
                Return New IO.BinaryReader(New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
        End Select
    End Function

End Class
