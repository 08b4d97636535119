Namespace Global.RENLAVO.Sources
    ''' <summary>
    ''' The kind of source a job reads, as SourceIdentifier tells it from a path. It stands in
    ''' RENLAVO.Sources, where the callers of RENLAVO.Sources and DrameVel look for it. The
    ''' names that DrameVel uses for a source share the number of the stream kind that opens it.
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
        VmdkFile = 13
        VmdkDirectory = 14
        FileSystem = 15
        LogicalFileEvidence = 16
        AndroidAppData = 17
        Ewf = EvfStream
        Ex01 = Ex01Stream
        L01 = L01Stream
        Lx01 = Lx01Stream
        Zip = ZipStream
        PhysicalDisk = DiskStream
        DiskFile = DiskStream
    End Enum
End Namespace
