''' <summary>
''' The search patterns of one job: those of each artifact type it searches for, each type taken
''' once.
''' </summary>
Friend NotInheritable Class DistinctEntryList

    Private ReadOnly _items As New List(Of PatternMatcher)

    Public Sub New(artifacts As List(Of BrowserArtifactType))
        For Each artifact As BrowserArtifactType In artifacts.Distinct()
            _items.AddRange(RENLAVO.Utilities.Patterns.SingletonBase(Of PatternSingleton).Instance.GetPatterns(artifact))
        Next
    End Sub

    Public Function GetItems() As List(Of PatternMatcher)
        Return _items
    End Function

End Class
