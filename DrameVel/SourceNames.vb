''' <summary>
''' The name of a kind of source, as the run report shows it.
''' </summary>
Friend NotInheritable Class SourceNames

    Private Sub New()
    End Sub

    Friend Shared Function GetSourceName(sourceType As RENLAVO.Sources.SourceType) As String
        Return sourceType.ToString()
    End Function

End Class
