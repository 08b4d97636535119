''' <summary>
''' A line of the log that the window keeps for the report of the next run: the time, two spaces
''' and the text, as LogWriter writes its lines.
''' </summary>
Friend NotInheritable Class LogWriter3

    Private Sub New()
    End Sub

    Friend Shared Function FormatLine(text As String) As String
        Dim stamp As String = TimestampFormatter.GetCurrentTimestamp()
        Return String.Concat(stamp.PadRight(stamp.Length + 2), text)
    End Function

End Class
