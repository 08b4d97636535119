Imports System.IO
Imports System.Text.RegularExpressions
Imports Serilog

''' <summary>
''' Maps one file to at most one browser artifact type, using its file name and, for some patterns,
''' its source kind.
''' </summary>
Friend NotInheritable Class BrowserHistoryClassifier

    ''' <summary>
    ''' Returns Nothing, not an empty list, when the file is excluded or nothing matches, so callers
    ''' must check for Nothing. On a match it returns a list holding exactly one type. Checks run in
    ''' order and the first match wins, so moving a block changes which type a name gets when it
    ''' matches several patterns.
    ''' </summary>
    Friend Shared Function ClassifyFile(file As FileInfo) As List(Of BrowserArtifactType)

        Dim result As New List(Of BrowserArtifactType)

        ' The kind is worked out before the exclusion tests. Only the Edge offline-pages check and
        ' the Select below read it.
        Dim fileKind As BrowserFileKind = ProcessFileUtilities.GetFileCategory(file)

        ' The name is lower-cased first, so the suffix test ignores the case of the file name.
        If IsExcludedExtension(file.Name.ToLowerInvariant()) Then Return Nothing
        ' A name matching this pattern is rejected before any browser check, whatever its source
        ' kind.
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281073), RegexOptions.IgnoreCase) Then Return Nothing

        'Apple Safari
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281036), RegexOptions.IgnoreCase) Then
            ' The Safari checks run for every source kind, ahead of all other browsers.
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariCloudTabs)
            Return result
        End If
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281024), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariCloudTabDevices)
            Return result
        End If
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281195), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariV8HistoryItems)
            Return result
        End If
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281184), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariV8HistoryVisits)
            Return result
        End If
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281090), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariiOSBrowserStateTabs)
            Return result
        End If
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982280823), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariTabsBookmarks)
            Return result
        End If

        'Brave
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982280796), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4BraveRewards)
            Return result
        End If
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982280706), RegexOptions.IgnoreCase) Then
            ' A second pattern maps to the same type, so either file name is accepted.
            result.Add(BrowserArtifactType.DrameVelV4BraveRewards)
            Return result
        End If

        'Brave iOS
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982280948), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4BraveiOSHistory)
            Return result
        End If

        'Dolphin
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982280871), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4DolphinChromiumCookies)
            Return result
        End If

        'Microsoft Edge
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982281574), RegexOptions.IgnoreCase) Then
            ' The Edge checks run for every source kind and before the Select. A name matching
            ' both an Edge pattern and a kind-specific pattern is classed as Edge.
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281597), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumDownloads)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281553), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumCookies)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281697), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumKeywordSearchTerms)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281676), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumWebData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281645), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumLoginData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281602), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumLoginData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281333), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumLoginStats)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281289), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumShortcuts)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281268), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumMediaHistoryPlaybackSession)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281242), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumMediaHistoryPlayback)
            Return result
        ElseIf fileKind = BrowserFileKind.AndroidAppData AndAlso Regex.IsMatch(file.Name, StringResources2.GetString(-1982281413), RegexOptions.IgnoreCase) Then
            ' Offline pages are only recognised in Android app data. For other kinds this name
            ' falls through to the later checks.
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumAndroidOfflinePages)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281394), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumQuotaManager)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982281361), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumQuotaManager)
            Return result
        End If

        ' The same pattern yields a different type depending on the kind. For example, the pattern
        ' behind V3History here gives AndroidV14History under AndroidAppData.
        Select Case fileKind

            ' For these kinds only history and bookmarks are kind-specific. Other names fall
            ' through to the shared checks after the Select.
            Case BrowserFileKind.AndroidBackup, BrowserFileKind.AndroidGMS, BrowserFileKind.iTunes, BrowserFileKind.FileSystem, BrowserFileKind.LogicalFileEvidence

                If Regex.IsMatch(file.Name, StringResources2.GetString(-1982253436), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxV3History)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253358), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxBookmarks)
                    Return result
                End If

            ' Two patterns lead to AndroidV14History and two to MobileLoginsL, so either file name
            ' in each pair is accepted.
            Case BrowserFileKind.AndroidAppData

                'Mozilla Firefox
                If Regex.IsMatch(file.Name, StringResources2.GetString(-1982253339), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxAndroidV14History)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253436), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxAndroidV14History)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253358), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxAndroidV14Bookmarks)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253507), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxAndroidV14SearchHistory)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253493), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxAndroidV41BrowserDbTabs)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253458), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4WaterfoxAndroidBookmarks)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253128), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxMobileLoginsL)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253100), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxMobileLoginsL)
                    Return result
                End If

            ' The first AndroidAppData history pattern is reused here but yields the iOS history
            ' type.
            Case BrowserFileKind.iOSBackup

                'Mozilla Firefox iOS
                If Regex.IsMatch(file.Name, StringResources2.GetString(-1982253088), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxiOSHistory)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253339), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxiOSHistory)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253254), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxiOSBookmarks)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253239), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxMobileLoginsL)
                    Return result
                ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253210), RegexOptions.IgnoreCase) Then
                    result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxMobileLoginsL)
                    Return result
                End If

            ' These kinds, and any kind not listed, get no kind-specific match and go straight to
            ' the shared checks.
            Case BrowserFileKind.iOSFFS, BrowserFileKind.iOS_BFU, BrowserFileKind.iOS_AFU, BrowserFileKind.WindowsRegistry

                'do nothing

        End Select

        'Mozilla Firefox
        If Regex.IsMatch(file.Name, StringResources2.GetString(-1982253897), RegexOptions.IgnoreCase) Then
            ' These shared checks run for every kind whose Select branch found nothing. A Select
            ' match has already returned before reaching here.
            result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxCookies)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253881), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxV3FormHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254065), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxSignOns)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253988), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MozillaFirefoxV42PermissionsPerms)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253970), RegexOptions.IgnoreCase) Then
            ' This shared block is not Firefox-only and also yields types for other browsers.
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumCollections)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253696), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumNavigationHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253615), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4UCBrowserLoginData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253593), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4UCBrowserLoginData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253809), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4GoogleChromeAppleWebKitCache)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253744), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4OperaPrestoV9TypedHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982253715), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4OperaPrestoV10SearchFieldHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254401), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4OperaiOSHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254388), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4OperaCryptoiOSHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254561), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4OperaGXiOSHistory)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254552), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4TorchAcceleratedDownloads)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254528), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4YandexAutofillData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254191), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4YandexYaCreditCard)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254161), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4YandexLoginData)
            Return result
        ElseIf Regex.IsMatch(file.Name, StringResources2.GetString(-1982254088), RegexOptions.IgnoreCase) Then
            result.Add(BrowserArtifactType.DrameVelV4YandexLoginData)
            Return result
        End If

        ' Only unmatched files without an extension are logged, with the full path attached as a
        ' property. Unmatched files with an extension return Nothing silently.
        If String.IsNullOrEmpty(file.Extension) Then
            Log.ForContext(StringResources2.GetString(-1982254313), file.FullName, False).Information(StringResources2.GetString(-1982254332), file.Name)
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Expects an already lower-cased name. The single-argument EndsWith compares using the current
    ''' culture.
    ''' </summary>
    Private Shared Function IsExcludedExtension(fileName As String) As Boolean
        If fileName.EndsWith(StringResources2.GetString(-1982254257)) Then
            Return True
        ElseIf fileName.EndsWith(StringResources2.GetString(-1982254216)) Then
            Return True
        ElseIf fileName.EndsWith(StringResources2.GetString(-1982254219)) Then
            Return True
        End If
        Return False
    End Function

End Class
