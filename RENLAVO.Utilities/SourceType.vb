Namespace Global.RENLAVO.Sources
    ''' <summary>
    ''' The kind of source a job reads, as SourceIdentifier tells it from a path. It stands in
    ''' RENLAVO.Sources, where the callers of RENLAVO.Sources and DrameVel look for it.
    ''' </summary>
    Public Enum SourceType
        Unknown = 0
        SingleStream = 1
        SegmentedStream = 2
        EvfStream = 3
        Ex01Stream = 4
        L01Stream = 5
        Lx01Stream = 6
        Ad01Stream = 7
        Ad1Stream = 8
        AffStream = 9
        TarStream = 10
        ZipStream = 11
        DiskStream = 12
        ' DrameVel's names for a source share the number of the stream that opens it: its image
        ' checks take Ewf and Ex01 to the EVF reader and VmdkFile and VmdkDirectory to the EVF2
        ' one, and its logical sources (FileSystem, LogicalFileEvidence, AndroidAppData) are the
        ' L01, Lx01 and Zip sources that carry a file index.
        Ewf = EvfStream
        Ex01 = L01Stream
        L01 = L01Stream
        LogicalFileEvidence = L01Stream
        VmdkFile = Ex01Stream
        VmdkDirectory = Lx01Stream
        Lx01 = Lx01Stream
        FileSystem = Lx01Stream
        Zip = ZipStream
        AndroidAppData = ZipStream
        PhysicalDisk = DiskStream
        DiskFile = DiskStream
    End Enum
End Namespace
