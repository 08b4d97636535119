''' <summary>
''' Appends five PatternMatcher entries to the caller's list. Each pattern comes from
''' StringResources2, and all five share one artifact type, so a match on any of them gives the same
''' classification. Existing list contents are kept, and nothing is deduplicated.
''' </summary>
Friend NotInheritable Class HistoryEntryCatalog

  ' items 
  Friend Shared Sub AddDefaultEntries(items As List(Of PatternMatcher))

    ' add items for entry 
    items.Add(New PatternMatcher(StringResources2.GetString(-1982307012), BrowserArtifactType.DrameVelV4MozillaBasediOSHistory))
    items.Add(New PatternMatcher(StringResources2.GetString(-1982307705), BrowserArtifactType.DrameVelV4MozillaBasediOSHistory))
    items.Add(New PatternMatcher(StringResources2.GetString(-1982307826), BrowserArtifactType.DrameVelV4MozillaBasediOSHistory))
    items.Add(New PatternMatcher(StringResources2.GetString(-1982307447), BrowserArtifactType.DrameVelV4MozillaBasediOSHistory))
    items.Add(New PatternMatcher(StringResources2.GetString(-1982307568), BrowserArtifactType.DrameVelV4MozillaBasediOSHistory))

  End Sub

End Class
