Friend Module HistoryEntryFactory2

    ''' <summary>
    ''' Appends six patterns, all mapped to the same artifact type. The list belongs to the caller,
    ''' so existing entries stay and duplicates are not checked.
    ''' </summary>
    Friend Sub AddHistoryEntries(entries As List(Of PatternMatcher))

        entries.Add(New PatternMatcher(StringResources2.GetString(-1982302444), BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory))
        entries.Add(New PatternMatcher(StringResources2.GetString(-1982302427), BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory))

        entries.Add(New PatternMatcher(StringResources2.GetString(-1982302350), BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory))
        entries.Add(New PatternMatcher(StringResources2.GetString(-1982303101), BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory))
        entries.Add(New PatternMatcher(StringResources2.GetString(-1982302985), BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory))
        entries.Add(New PatternMatcher(StringResources2.GetString(-1982303141), BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory))
    End Sub

End Module
