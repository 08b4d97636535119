''' <summary>
''' The unit of a Unix timestamp.
''' </summary>
Public Enum TimestampResolution
    Seconds
    Milliseconds
    Microseconds
    Nanoseconds
End Enum
