''' <summary>
''' One row of the log grid: the level name and the message.
''' </summary>
Friend NotInheritable Class LogEntry
    Implements Logging.ILogEntry

    Private _status As String
    Private _message As String

    Public Sub New(status As String, message As String)
        _status = status
        _message = message
    End Sub

    Public Property Message As String Implements Logging.ILogEntry.Message
        Get
            Return _message
        End Get
        Set(value As String)
            _message = value
        End Set
    End Property

    Public Property Status As String Implements Logging.ILogEntry.Status
        Get
            Return _status
        End Get
        Set(value As String)
            _status = value
        End Set
    End Property

End Class
