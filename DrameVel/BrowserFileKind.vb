''' <summary>
''' Where a browser file comes from. The values are flags, so a profile's platform can hold several
''' kinds; Unknown is none of them.
''' </summary>
<Flags>
Friend Enum BrowserFileKind As Integer
    Unknown = 0
    FileSystem = 1
    LogicalFileEvidence = 2
    WindowsRegistry = 4
    AndroidAppData = 8
    AndroidBackup = 16
    AndroidGMS = 32
    iTunes = 64
    iOSBackup = 128
    iOSFFS = 256
    iOS_AFU = 512
    iOS_BFU = 1024
End Enum
