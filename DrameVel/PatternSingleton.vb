''' <summary>
''' The search patterns of the engine, gathered once for the process from the pattern catalogues
''' and kept by the artifact type they find.
''' </summary>
Friend NotInheritable Class PatternSingleton

    Private ReadOnly _patterns As New Dictionary(Of BrowserArtifactType, List(Of PatternMatcher))

    Private Sub New()
        Dim items As New List(Of PatternMatcher)
        HistoryEntryCatalog.AddDefaultEntries(items)
        HistoryEntryFactory2.AddHistoryEntries(items)
        For Each item As PatternMatcher In items
            If Not _patterns.ContainsKey(item.GetScanTarget()) Then
                _patterns.Add(item.GetScanTarget(), New List(Of PatternMatcher))
            End If
            _patterns(item.GetScanTarget()).Add(item)
        Next
    End Sub

    ''' <summary>
    ''' The patterns that find the artifact type; an empty list when the engine has none for it.
    ''' </summary>
    Public Function GetPatterns(artifact As BrowserArtifactType) As List(Of PatternMatcher)
        Dim items As List(Of PatternMatcher) = Nothing
        If _patterns.TryGetValue(artifact, items) Then
            Return items
        End If
        Return New List(Of PatternMatcher)
    End Function

    ''' <summary>
    ''' The artifact type's name and the number of its patterns, or Nothing when the engine has no
    ''' pattern for it.
    ''' </summary>
    Public Function GetPatternInfo(artifact As BrowserArtifactType) As StringPair
        Dim items As List(Of PatternMatcher) = Nothing
        If Not _patterns.TryGetValue(artifact, items) Then
            Return Nothing
        End If
        Return New StringPair(artifact.ToString(), items.Count.ToString())
    End Function

End Class
