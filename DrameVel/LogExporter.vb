' Writes each log entry to a file as one line: the status and the message separated by a tab, laid
' out by a resource format string.
Imports System.ComponentModel
Imports System.IO
Imports DrameVel.Logging

Friend NotInheritable Class LogExporter

    Friend Shared Sub ExportLog(logMessages As BindingList(Of ILogEntry), cvsFilePath As String)
        Try
            ' The path-only StreamWriter constructor creates the file or overwrites an existing
            ' one.
            Using writer As StreamWriter = New StreamWriter(cvsFilePath)
                Dim delimiter As Char
                ' Character code 9 is the tab delimiter.
                delimiter = Convert.ToChar(9)

                If logMessages.Count > 0 Then

                    For Each logItem As ILogEntry In logMessages
                        writer.WriteLine(String.Format(StringResources2.GetString(-1982297164), logItem.Status, delimiter, logItem.Message))
                    Next logItem
                End If
                writer.Flush()
            End Using
        Catch
            ' A bare Throw rethrows the original exception with its stack trace, so callers see
            ' any file error.
            Throw
        End Try
    End Sub

End Class
