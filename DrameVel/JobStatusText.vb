''' <summary>
''' The text the job list shows for a status: its name, as the log grid shows its levels.
''' </summary>
Friend NotInheritable Class JobStatusText

    Friend Shared Function GetStatusMessage(status As JobStatus) As String
        Return status.ToString()
    End Function

End Class
