''' <summary>
''' The values that a source tells about itself, by key: the case data of an EVF or EVF2 image, or
''' the details of a drive. Other sources tell none.
''' </summary>
Friend NotInheritable Class SourceDictionaryFactory

    ''' <summary>
    ''' The stream is the one SourceReaderFactory.OpenReader opened for the same type.
    ''' </summary>
    Friend Shared Function GetDictionaryForSource(type As RENLAVO.Sources.SourceType, stream As IO.Stream) As Dictionary(Of Integer, Object)
        Select Case type
            Case RENLAVO.Sources.SourceType.Ewf, RENLAVO.Sources.SourceType.Ex01, RENLAVO.Sources.SourceType.L01
                Return EvidenceMetadataBuilder.BuildEvidenceMetadata(DirectCast(stream, RENLAVO.Utilities.DiscUtils.EvfStream))
            Case RENLAVO.Sources.SourceType.VmdkFile, RENLAVO.Sources.SourceType.VmdkDirectory, RENLAVO.Sources.SourceType.Lx01
                Return Ex01MetadataBuilder.BuildMetadata(DirectCast(stream, RENLAVO.Utilities.DiscUtils.Ex01Stream))
            Case RENLAVO.Sources.SourceType.PhysicalDisk
                Return DiskInfoCollector.CollectDriveInfo(DirectCast(stream, RENLAVO.Utilities.DiscUtils.DiskStream))
            Case Else
                Return New Dictionary(Of Integer, Object)
        End Select
    End Function

End Class
