''' <summary>
''' Unknown is 0, so an unset JobStatus reads as Unknown.
''' </summary>
Friend Enum JobStatus As Integer
    Unknown = 0
    InputError = 1
    OutputError = 2
    Cancelled = 3
    Completed = 4
    Paused = 5
    Queued = 6
    Failed = 7
    Running = 8
End Enum
