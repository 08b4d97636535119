Imports System.Text.RegularExpressions

''' <summary>
''' Narrows a list of artifact kinds down to the Safari plist kinds handled here.
''' </summary>
Friend NotInheritable Class HistoryArtifactFilter

    Private Shared _regex As Regex

    ''' <summary>
    ''' Built and compiled on first use, then reused. The Nothing check is not synchronized, so
    ''' concurrent first calls may each compile a regex.
    ''' </summary>
    Friend Shared Function GetCachedRegex() As Regex
        Dim result As Regex
        If _regex IsNot Nothing Then
            result = _regex
        Else
            _regex = New Regex(StringResources2.GetString(-1982251609), RegexOptions.Compiled Or RegexOptions.Singleline)
            result = _regex
        End If
        Return result
    End Function

    ''' <summary>
    ''' The output order is fixed by these checks, not by the input order. Each kind appears at most
    ''' once, even when the input repeats it. Kinds not listed are dropped, an empty input gives an
    ''' empty list, and Nothing throws on the first Contains.
    ''' </summary>
    Friend Shared Function FilterHistoryArtifacts(artifacts As List(Of BrowserArtifactType)) As List(Of BrowserArtifactType)
        Dim result As New List(Of BrowserArtifactType)
        ' Sleipnir WebKit history is mapped to the Safari history kind. If both are present, only
        ' one entry is added.
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariHistoryBinaryPlist) OrElse artifacts.Contains(BrowserArtifactType.DrameVelV4SleipnirAppleWebKitHistoryBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariHistoryBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariDownloadsBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariDownloadsBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariTopSitesBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariTopSitesBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariRecentlyClosedTabsBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariRecentlyClosedTabsBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariLastSessionBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariLastSessionBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariBookmarksBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariBookmarksBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariReadingListBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariReadingListBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariSearchDescriptionsBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariSearchDescriptionsBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariUserNotificationPermissionsBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariUserNotificationPermissionsBinaryPlist)
        End If
        If artifacts.Contains(BrowserArtifactType.DrameVelV4AppleSafariRemoteNotificationsPermissionsBinaryPlist) Then
            result.Add(BrowserArtifactType.DrameVelV4AppleSafariRemoteNotificationsPermissionsBinaryPlist)
        End If
        Return result
    End Function

End Class
