''' <summary>
''' Defines log levels and a contract exposing a job's status.
''' </summary>
Enum LogLevel
    Debug = 0
    [Error] = 1
    Fatal = 2
    Info = 3
    OK = 4
    Verbose = 5
    Warning = 6
End Enum

Interface IStatusReporter
    Property Status As JobStatus
End Interface
