''' <summary>
''' The kind of the opened case file, and the kinds of the messages a run sends. A name that the run
''' sends and a name that the queue reads for the same event share one value: Success is Completed,
''' Abort is Cancelled and Error is Failed. An opened case file is of kind Image.
''' </summary>
Friend Enum FileKind As Integer
    Meta_File = 0
    Image = Meta_File
    Volume = 1
    ProcessStarted = 2
    FileOpening = 3
    FileSize = 4
    SearchStarted = 5
    SearchStopped = 6
    SearchFinished = 7
    ParseStarted = 8
    ParseError = 9
    Warning = 10
    Completed = 11
    Success = Completed
    Skipped = 12
    Cancelled = 13
    Abort = Cancelled
    Failed = 14
    [Error] = Failed
    Stopped = 15
    Paused = 16
    Resumed = 17
End Enum
