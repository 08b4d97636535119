''' <summary>
''' Classifies a decoded property-list dictionary as one of several browser artifact kinds. It tests
''' which keys are present and whether certain values are non-empty lists or nested dictionaries.
''' The constructor runs the classification once, and GetKind returns the cached result; an empty
''' dictionary stays Unknown without any test. The tests run in a fixed order and the first match
''' wins, so a dictionary that satisfies two tests gets the earlier kind. The tests only read the
''' dictionary and never change it.
''' </summary>
Friend NotInheritable Class PlistKindDetector

    ''' <summary>
    ''' Stays Unknown when the input is empty or when no test matches.
    ''' </summary>
    Private en_KeyType As BrowserArtifactType = BrowserArtifactType.Unknown

    Public Sub New(ByVal keyValueDict As Dictionary(Of String, Object))

        ' Null input throws. The resource string passed in becomes the exception's parameter name.
        If keyValueDict Is Nothing Then Throw New ArgumentNullException(StringResources2.GetString(-1982251538))
        If keyValueDict.Count = 0 Then Return

        en_KeyType = ObtainRecordTypeFromKeyValues(keyValueDict)

    End Sub

    Public Function GetKind() As BrowserArtifactType
        Return en_KeyType
    End Function

    ''' <summary>
    ''' Order matters here. The bookmarks and reading-list tests share two required keys, but
    ''' bookmarks rejects any dictionary whose type field holds a non-empty string. Such a
    ''' dictionary falls through to the later tests, such as the reading-list one. The two
    ''' notification tests come last and examine every entry.
    ''' </summary>
    Private Function ObtainRecordTypeFromKeyValues(ByVal keyValueDict As Dictionary(Of String, Object)) As BrowserArtifactType

        If is_ValueASafariHistoryPlist(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariHistoryBinaryPlist
        ElseIf is_ValueASafariDownloadsPlist(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariDownloadsBinaryPlist
        ElseIf is_ValueASafariTopSitesPlist(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariTopSitesBinaryPlist
        ElseIf is_ValueASafariRecentlyClosedTabs(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariRecentlyClosedTabsBinaryPlist
        ElseIf is_ValueASessionStateData(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariLastSessionBinaryPlist
        ElseIf is_ValueASafariBookmarksPlist(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariBookmarksBinaryPlist
        ElseIf is_ValueASafariReadingListPlist(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariReadingListBinaryPlist
        ElseIf is_ValueASafariSearchDescriptionsPlist(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariSearchDescriptionsBinaryPlist
        ElseIf is_ValueAUserNotificationPermissions(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariUserNotificationPermissionsBinaryPlist
        ElseIf is_ValueARemoteNotificationsPermissions(keyValueDict) Then
            Return BrowserArtifactType.DrameVelV4AppleSafariRemoteNotificationsPermissionsBinaryPlist
        Else
            Return BrowserArtifactType.Unknown
        End If

    End Function

    Private Function is_ValueASafariHistoryPlist(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Both keys must be present, but only the first one is examined further. Its value must be
        ' a non-empty List(Of Object); any other type makes TryCast return Nothing, and the test
        ' fails.
        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982251749)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982251775)) Then
            Return False
        End If

        Dim childArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982251749)), List(Of Object))
        If childArray Is Nothing OrElse childArray.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    Private Function is_ValueASafariDownloadsPlist(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982251731)) Then
            Return False
        End If

        ' A single key is enough to identify this kind, but its value must be a non-empty list.
        Dim downloadHistoryArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982251731)), List(Of Object))
        If downloadHistoryArray Is Nothing OrElse downloadHistoryArray.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    Private Function is_ValueASafariTopSitesPlist(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Three keys are required. Only the first must hold a non-empty list; the other two only
        ' need to exist.
        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982251693)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982251712)) OrElse _
           Not keyValueDict.ContainsKey(StringResources2.GetString(-1982251677)) Then
            Return False
        End If

        Dim topSitesArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982251693)), List(Of Object))
        If topSitesArray Is Nothing OrElse topSitesArray.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    Private Function is_ValueASafariRecentlyClosedTabs(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252408)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252384)) Then
            Return False
        End If

        ' A present but empty list rejects the dictionary, even though both required keys exist.
        Dim entryArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982252408)), List(Of Object))
        If entryArray Is Nothing OrElse entryArray.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    Private Function is_ValueASessionStateData(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Both keys must be present. Then either the first key holds a non-empty list or, as a
        ' fallback, a third key does.
        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252303)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252316)) Then Return False

        Dim entryArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982252303)), List(Of Object))
        If entryArray Is Nothing OrElse entryArray.Count = 0 Then

            ' This branch is reached only when the first key's value is not a list or is an empty
            ' one.
            If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252533)) Then Return False

            entryArray = TryCast(keyValueDict(StringResources2.GetString(-1982252533)), List(Of Object))
            If entryArray Is Nothing OrElse entryArray.Count = 0 Then Return False

        End If

        Return True

    End Function

    Private Function is_ValueASafariBookmarksPlist(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252493)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252455)) Then
            Return False
        End If

        ' A non-empty value under this key means the dictionary is not a bookmarks plist. An
        ' absent, null or empty value is allowed.
        If keyValueDict.ContainsKey(StringResources2.GetString(-1982330127)) AndAlso Not String.IsNullOrEmpty(CStr(keyValueDict(StringResources2.GetString(-1982330127)))) Then
            Return False
        End If

        Dim childArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982252455)), List(Of Object))
        If childArray Is Nothing OrElse childArray.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    Private Function is_ValueASafariReadingListPlist(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Four keys are required. The type field must equal one specific resource string, the flag
        ' key must convert to True, and the children list must be non-empty.
        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252493)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982330127)) OrElse _
           Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252458)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252455)) Then
            Return False
        End If

        If CStr(keyValueDict(StringResources2.GetString(-1982330127))) <> StringResources2.GetString(-1982252417) Then
            Return False
        End If

        ' CBool converts the stored value, so a False or zero value rejects the dictionary.
        If Not CBool(keyValueDict(StringResources2.GetString(-1982252458))) Then
            Return False
        End If

        Dim childArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982252455)), List(Of Object))
        If childArray Is Nothing OrElse childArray.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    Private Function is_ValueASafariSearchDescriptionsPlist(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Both keys must exist in every case. After that, either the first or the second key
        ' holding a non-empty list is enough.
        If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252133)) OrElse Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252154)) Then Return False

        Dim entryArray As List(Of Object) = TryCast(keyValueDict(StringResources2.GetString(-1982252133)), List(Of Object))
        If entryArray Is Nothing OrElse entryArray.Count = 0 Then

            If Not keyValueDict.ContainsKey(StringResources2.GetString(-1982252154)) Then Return False

            entryArray = TryCast(keyValueDict(StringResources2.GetString(-1982252154)), List(Of Object))
            If entryArray Is Nothing OrElse entryArray.Count = 0 Then Return False

        End If

        Return True

    End Function

    Private Function is_ValueAUserNotificationPermissions(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Every top-level key must be a well-formed absolute URI. Every value must be a dictionary
        ' with exactly two entries, namely the two keys checked. A single bad entry rejects the
        ' whole dictionary.
        If keyValueDict.Count = 0 Then Return False

        For Each entry As KeyValuePair(Of String, Object) In keyValueDict
            If Not Uri.IsWellFormedUriString(entry.Key, UriKind.Absolute) Then Return False

            Dim entryDict As Dictionary(Of String, Object) = TryCast(entry.Value, Dictionary(Of String, Object))
            If entryDict Is Nothing OrElse entryDict.Count <> 2 OrElse Not entryDict.ContainsKey(StringResources2.GetString(-1982252066)) OrElse _
               Not entryDict.ContainsKey(StringResources2.GetString(-1982252095)) Then
                Return False
            End If
        Next

        Return True

    End Function

    Private Function is_ValueARemoteNotificationsPermissions(ByVal keyValueDict As Dictionary(Of String, Object)) As Boolean

        ' Every key must start with one resource prefix. Every value must be a dictionary
        ' containing the three listed keys; extra keys are allowed.
        If keyValueDict.Count = 0 Then Return False

        For Each entry As KeyValuePair(Of String, Object) In keyValueDict
            If Not entry.Key.StartsWith(StringResources2.GetString(-1982252048)) Then Return False

            Dim entryDict As Dictionary(Of String, Object) = TryCast(entry.Value, Dictionary(Of String, Object))
            If entryDict Is Nothing OrElse entryDict.Count = 0 OrElse Not entryDict.ContainsKey(StringResources2.GetString(-1982252051)) OrElse _
               Not entryDict.ContainsKey(StringResources2.GetString(-1982252269)) OrElse Not entryDict.ContainsKey(StringResources2.GetString(-1982252229)) Then
                Return False
            End If
        Next

        Return True

    End Function

End Class
