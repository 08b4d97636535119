' Defines a log entry as two settable strings, a message and a status.
Namespace Logging
    Interface ILogEntry
        Property Message As String
        Property Status As String
    End Interface
End Namespace
