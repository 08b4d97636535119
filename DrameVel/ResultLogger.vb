Imports RENLAVO.Utilities.Patterns

''' <summary>
''' Logs one info line for each artifact type that PatternSingleton maps to a string pair.
''' </summary>
Friend NotInheritable Class ResultLogger

    Private ReadOnly _logHandler As LogHandler

    Public Sub New(handler As LogHandler)
        _logHandler = handler
    End Sub

    Public Sub ReportResults(artifacts As List(Of BrowserArtifactType))
        For Each artifact As BrowserArtifactType In artifacts
            Dim pair As StringPair = SingletonBase(Of PatternSingleton).Instance.GetPatternInfo(artifact)
            ' Types with no pair are skipped without any log line.
            If pair IsNot Nothing Then
                Log(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString008(), pair.GetFirst(), pair.GetSecond()), True)
            End If
        Next
    End Sub

    Private Sub Log(level As LogLevel, message As String, flag As Boolean)
        ' Invoke runs the handler synchronously on the calling thread.
        _logHandler.Invoke(level, message, flag)
    End Sub

    Public Delegate Sub LogHandler(level As LogLevel, message As String, flag As Boolean)

End Class
