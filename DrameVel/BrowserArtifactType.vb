''' <summary>
''' The enum is backed by Integer, so a variable of this type can hold any Integer. Converting a
''' number that matches no member, such as 5 or 4240, does not fail; it just has no name, and
''' Enum.IsDefined returns False for it. An artifact type is identified by its number, not its name.
''' Many Cont members share a value with another member, so going from a value back to a name is not
''' one-to-one. Below the DrameVel section, codes are handed out in blocks of 40. Every block from
''' 40–79 up to 4200–4239 has at least one member. A family that fills its block continues in a
''' later block, and the first block with no member is 4240–4279. The position inside a block means
''' nothing across families: ChromiumBasedCookies is 121 (offset 1) but VivaldiCookies is 1360
''' (offset 0).
''' </summary>
Friend Enum BrowserArtifactType As Integer
    ''' <summary>
    ''' -1 is below every other code. Enum.GetValues orders by unsigned size, and -1 read unsigned
    ''' is hex FFFFFFFF, so this member comes last in that array, not first.
    ''' </summary>
    NotSupported = -1
    ''' <summary>
    ''' 0 is the default value of the type, so a field or variable of this enum that was never
    ''' assigned reads as Unknown.
    ''' </summary>
    Unknown = 0

    ''' <summary>
    ''' Codes 1–4 say why a file could not be read, not which artifact it holds. With -1 and 0, they
    ''' are the only members below 40. Codes 5–39 are not used.
    ''' </summary>
    FileEmpty = 1
    ''' <summary>
    ''' The four failure codes 1 to 4 are the only positive values below 40. A test such as code
    ''' &gt;= 1 AndAlso code &lt;= 4 therefore picks out exactly FileEmpty, FileIOException,
    ''' FileUnauthorizedAccessException and FileCorruptSQLiteDatabase without listing them one by
    ''' one.
    ''' </summary>
    FileIOException = 2
    ''' <summary>
    ''' None of the failure codes has a DrameVelV4 counterpart, because 8193 to 8196 are not
    ''' declared. For example, 8192 + 3 = 8195 is an unnamed value, and Enum.IsDefined returns False
    ''' for it.
    ''' </summary>
    FileUnauthorizedAccessException = 3
    ''' <summary>
    ''' 4 is the highest failure code, and the next declared value is 40. Casting any of 5 through
    ''' 39 to this enum therefore gives an unnamed value, not an exception.
    ''' </summary>
    FileCorruptSQLiteDatabase = 4

    ''' <summary>
    ''' AndroidBrowser uses 40–59 of the first family block, 40–79, so 60–79 are free. No DrameVelV4
    ''' member falls in 8232–8271, the range these codes would map to.
    ''' </summary>
    AndroidBrowserBookmarks = 40
    ''' <summary>
    ''' 41 is offset 1 in the 40–79 block. AndroidBrowserBasedCookies is 1848, offset 8 in its own
    ''' block, so the same artifact name has a different offset in the two families. 8192 + 41 =
    ''' 8233 is not declared.
    ''' </summary>
    AndroidBrowserCookies = 41
    AndroidBrowserFormHistory = 42
    AndroidBrowserHistory = 43
    AndroidBrowserLoginData = 44
    AndroidBrowserSearchHistory = 45
    ''' <summary>
    ''' 46 has no DrameVelV4 counterpart, because 8192 + 46 = 8238 is not declared. A V2Cache code
    ''' from this family cannot be moved into the 8192 range and keep a name.
    ''' </summary>
    AndroidBrowserV2Cache = 46
    AndroidBrowserAutofill = 47
    AndroidBrowserWebData = 48
    AndroidBrowserSearchKeywords = 49
    AndroidBrowserAutofillProfile = 50
    AndroidBrowserCreditCard = 51
    AndroidBrowserServerCreditCard = 52
    AndroidBrowserServerAddress = 53
    AndroidBrowserSimpleCache = 54
    AndroidBrowserFavicons = 55
    AndroidBrowserThumbnails = 56
    AndroidBrowserTouchIcons = 57
    AndroidBrowserAppleWebKitWebpageIcons = 58
    ''' <summary>
    ''' 59 is the last AndroidBrowser code. 60 to 79 are unused, so this family could take up to 20
    ''' more codes before it needs another block.
    ''' </summary>
    AndroidBrowserSnapshots = 59

    ''' <summary>
    ''' AppleSafari uses every code from 80 to 119, so its next member had to go to another block.
    ''' DrameVelV4AppleSafari members lie at 8272–8311 (8192 + 80 to 8192 + 119).
    ''' </summary>
    AppleSafariCache = 80
    ''' <summary>
    ''' 8192 + 81 = 8273, which is DrameVelV4AppleSafariCacheSchemaV1. CacheSchemaV4 (82) likewise
    ''' maps to 8274, so both schema members and plain Cache (80) have V4 forms.
    ''' </summary>
    AppleSafariCacheSchemaV1 = 81
    AppleSafariCacheSchemaV4 = 82
    AppleSafariCookiesBinary = 83
    AppleSafariCookiesXmlPlist = 84
    AppleSafariDownloadsBinaryPlist = 85
    AppleSafariDownloadsXmlPlist = 86
    AppleSafariGenericBinaryPlist = 87
    ''' <summary>
    ''' 8192 + 88 = 8280 is DrameVelV4AppleSafariHistoryBinaryPlist, and the XML form, 89, maps to
    ''' 8281. Both plist forms of history therefore have V4 codes.
    ''' </summary>
    AppleSafariHistoryBinaryPlist = 88
    AppleSafariHistoryXmlPlist = 89
    ''' <summary>
    ''' 8192 + 90 = 8282 is not declared, so LuceneIndex has no V4 form. The V4 list goes from 8281
    ''' straight to 8283, TopSitesBinaryPlist (91).
    ''' </summary>
    AppleSafariLuceneIndex = 90
    AppleSafariTopSitesBinaryPlist = 91
    AppleSafariReadingListBinaryPlist = 92
    ''' <summary>
    ''' V8History (93) has no V4 counterpart, because 8285 is not declared. Its neighbours
    ''' V8HistoryItems (94) and V8HistoryVisits (95) do map, to 8286 and 8287.
    ''' </summary>
    AppleSafariV8History = 93
    AppleSafariV8HistoryItems = 94
    AppleSafariV8HistoryVisits = 95
    AppleSafariWebpageIcons = 96
    ''' <summary>
    ''' 97 maps to 8289, DrameVelV4AppleSafariBookmarksBinaryPlist. The XML form, 98, would give
    ''' 8290, which is not declared, so only the binary bookmarks plist has a V4 code.
    ''' </summary>
    AppleSafariBookmarksBinaryPlist = 97
    AppleSafariBookmarksXmlPlist = 98
    AppleSafariSearchDescriptionsBinaryPlist = 99
    AppleSafariUserNotificationPermissionsBinaryPlist = 100
    AppleSafariRecentlyClosedTabsBinaryPlist = 101
    AppleSafariLastSessionBinaryPlist = 102
    AppleSafariLastSessionXmlPlist = 103
    ''' <summary>
    ''' 8192 + 104 = 8296 is not declared. HistoryTombstones has no V4 member, although the history
    ''' plists at 88 and 89 do.
    ''' </summary>
    AppleSafariHistoryTombstones = 104
    AppleSafariTouchIconCache = 105
    AppleSafariFaviconCache = 106
    AppleSafariPerSitePreferences = 107
    AppleSafariAutoFillCorrections = 108
    AppleSafariRecentlyClosedTabsXmlPlist = 109
    AppleSafariRemoteNotificationsPermissionsBinaryPlist = 110
    ''' <summary>
    ''' 111 maps to 8303, DrameVelV4AppleSafariCloudTabs. CloudTabCloseRequests (112) would give
    ''' 8304, which is not declared.
    ''' </summary>
    AppleSafariCloudTabs = 111
    AppleSafariCloudTabCloseRequests = 112
    AppleSafariiOSBrowserStateTabs = 113
    AppleSafariPreferencesBinaryPlist = 114
    AppleSafariPreferencesXmlPlist = 115
    ''' <summary>
    ''' 8192 + 116 = 8308 is not declared. AppleSafariiOSBookmarks has no V4 form, while its
    ''' neighbour CloudTabDevices (117) maps to 8309.
    ''' </summary>
    AppleSafariiOSBookmarks = 116
    AppleSafariCloudTabDevices = 117
    AppleSafariTabSnapshots = 118
    ''' <summary>
    ''' 119 is the last code of the 80–119 block. Its V4 form, 8311, is also the highest
    ''' DrameVelV4AppleSafari value.
    ''' </summary>
    AppleSafariTabsBookmarks = 119
    ''' <summary>
    ''' 3600 is far from 80–119 because that block is full. It is the same number as
    ''' ContAppleSafariWebKitDiskCache, so the two names are one code.
    ''' </summary>
    AppleSafariWebKitDiskCache = 3600

    ''' <summary>
    ''' ChromiumBased uses every code from 120 to 159 and continues at 2600–2614. Its DrameVelV4
    ''' members mostly land in 8312–8351.
    ''' </summary>
    ChromiumBasedArchivedHistory = 120
    ''' <summary>
    ''' Cookies is offset 1 because ArchivedHistory takes offset 0. 8192 + 121 = 8313 is
    ''' DrameVelV4ChromiumBasedCookies. ArchivedHistory (120) has no V4 form, because 8312 is not
    ''' declared.
    ''' </summary>
    ChromiumBasedCookies = 121
    ChromiumBasedDownloads = 122
    ''' <summary>
    ''' 8192 + 123 = 8315 is DrameVelV4ChromiumBasedHistory. Downloads (122) maps to 8314, so
    ''' Cookies, Downloads and History give three consecutive V4 codes.
    ''' </summary>
    ChromiumBasedHistory = 123
    ChromiumBasedHistoryIndex = 124
    ChromiumBasedLoginData = 125
    ''' <summary>
    ''' 8192 + 126 = 8318 is not declared, so TopSites has no V4 member. Its neighbours LoginData
    ''' (125) and V2Cache (127) map to 8317 and 8319.
    ''' </summary>
    ChromiumBasedTopSites = 126
    ChromiumBasedV2Cache = 127
    ''' <summary>
    ''' WebData (128) maps to 8320 and KeywordSearchTerms (129) to 8321. In the V4 list they are
    ''' declared in the other order, which changes neither value.
    ''' </summary>
    ChromiumBasedWebData = 128
    ChromiumBasedKeywordSearchTerms = 129
    ChromiumBasedShortcuts = 130
    ChromiumBasedAcceleratedDownloads = 131
    ChromiumBasedSearchKeywords = 132
    ChromiumBasedAutofillProfile = 133
    ChromiumBasedCreditCard = 134
    ''' <summary>
    ''' V1Cache is offset 15, well after V2Cache at offset 7, so offsets here follow no version
    ''' order. 8192 + 135 = 8327 is not declared.
    ''' </summary>
    ChromiumBasedV1Cache = 135
    ChromiumBasedFavicons = 136
    ChromiumBasedSession = 137
    ChromiumBasedTabs = 138
    ChromiumBasedServerCreditCard = 139
    ChromiumBasedServerAddress = 140
    ChromiumBasedCrossDomain = 141
    ChromiumBasedBookmarks = 142
    ChromiumBasedHistoryProviderCache = 143
    ChromiumBasedNetworkActionPredictor = 144
    ChromiumBasedResourcePrefetchPredictor = 145
    ChromiumBasedLoggedInPredictor = 146
    ChromiumBasedSegmentUsage = 147
    ''' <summary>
    ''' 148 maps to 8340, DrameVelV4ChromiumBasedSimpleCache, and LoginStats (149) maps to 8341.
    ''' These are the first ChromiumBased V4 codes after the 8313–8322 run.
    ''' </summary>
    ChromiumBasedSimpleCache = 148
    ChromiumBasedLoginStats = 149
    ChromiumBasedLeakedCredentials = 150
    ''' <summary>
    ''' 8192 + 151 = 8343 is DrameVelV4ChromiumBasedAndroidOfflinePages. LeakedCredentials (150)
    ''' would give 8342, which is not declared.
    ''' </summary>
    ChromiumBasedAndroidOfflinePages = 151
    ChromiumBasedCompromisedCredentials = 152
    ''' <summary>
    ''' 153 maps to 8345, DrameVelV4ChromiumBasedQuotaManager. In the V4 list it is declared after
    ''' 8346 and 8347, which does not affect its value.
    ''' </summary>
    ChromiumBasedQuotaManager = 153
    ChromiumBasedMediaHistoryPlaybackSession = 154
    ChromiumBasedMediaHistoryPlayback = 155
    ChromiumBasedDownloadsInProgressRaw = 156
    ChromiumBasedAndroidCacheBookmarkCache = 157
    ChromiumBasedAndroidCacheSearchTerms = 158
    ''' <summary>
    ''' 159 is the last code of the 120–159 block. The family's next members start at 2600, not 160,
    ''' because 160 opens ComodoDragon.
    ''' </summary>
    ChromiumBasedAndroidTab = 159

    ''' <summary>
    ''' This is the ChromiumBased continuation block, 2600–2639. Each value from 2600 to 2614 is
    ''' shared with the ContChromiumBased name of the same suffix.
    ''' DrameVelV4ChromiumBasedQuotaManagerBuckets is 8192 + 2606 = 10798, outside 8312–8351.
    ''' </summary>
    ChromiumBasedDownloadMetadata = 2600
    ''' <summary>
    ''' 2601 is offset 1 in the 2600–2639 block. ContChromiumBasedPreferences is also 2601, so a
    ''' stored 2601 is the same whichever name the code used to write it.
    ''' </summary>
    ChromiumBasedPreferences = 2601
    ChromiumBasedV2OldCache = 2602
    ChromiumBasedInsecureCredentials = 2603
    ChromiumBasedAccessContextAuditCookie = 2604
    ChromiumBasedAccessContextAuditStorage = 2605
    ''' <summary>
    ''' 2606 is the only code of this continuation block with a V4 member, 10798. The other codes,
    ''' 2600–2605 and 2607–2614, add to 10792–10797 and 10799–10806, and none of those is declared.
    ''' </summary>
    ChromiumBasedQuotaManagerBuckets = 2606
    ChromiumBasediOSSession = 2607
    ChromiumBasedPlatformNotificationsRaw = 2608
    ChromiumBasedDipsBounceTracking = 2609
    ChromiumBasedDipsPopupTracking = 2610
    ChromiumBasedUrlKeyedMetrics = 2611
    ChromiumBasedLocalStorageRaw = 2612
    ChromiumBasedSessionStorageRaw = 2613
    ''' <summary>
    ''' 2614 is the last ChromiumBased code in use. 2615 to 2639 are free.
    ''' </summary>
    ChromiumBasedIndexedDBRaw = 2614

    ''' <summary>
    ''' ComodoDragon fills 160–199, ending with DipsBounceTracking at 199. DipsPopupTracking and the
    ''' members after it continue at 3800–3804.
    ''' </summary>
    ComodoDragonArchivedHistory = 160
    ''' <summary>
    ''' 8192 + 161 = 8353 is DrameVelV4ComodoDragonCookies. ComodoDragonArchivedHistory (160) would
    ''' give 8352, which is not declared.
    ''' </summary>
    ComodoDragonCookies = 161
    ComodoDragonDownloads = 162
    ComodoDragonHistory = 163
    ComodoDragonHistoryIndex = 164
    ComodoDragonLoginData = 165
    ComodoDragonTopSites = 166
    ''' <summary>
    ''' Offsets 0–8 match ChromiumBased here, from ArchivedHistory to WebData, so 167 − 40 = 127 is
    ''' ChromiumBasedV2Cache. From offset 9 the two families differ: Shortcuts is 169 here but 130
    ''' there. 167 maps to 8359.
    ''' </summary>
    ComodoDragonV2Cache = 167
    ComodoDragonWebData = 168
    ComodoDragonShortcuts = 169
    ComodoDragonSearchKeywords = 170
    ComodoDragonAutofillProfile = 171
    ComodoDragonCreditCard = 172
    ''' <summary>
    ''' KeywordSearchTerms is offset 13 here, but ChromiumBasedKeywordSearchTerms is at offset 9
    ''' (129). 8192 + 173 = 8365 is DrameVelV4ComodoDragonKeywordSearchTerms.
    ''' </summary>
    ComodoDragonKeywordSearchTerms = 173
    ComodoDragonFavicons = 174
    ComodoDragonSession = 175
    ComodoDragonTabs = 176
    ComodoDragonServerCreditCard = 177
    ComodoDragonServerAddress = 178
    ComodoDragonBookmarks = 179
    ComodoDragonHistoryProviderCache = 180
    ComodoDragonNetworkActionPredictor = 181
    ComodoDragonResourcePrefetchPredictor = 182
    ComodoDragonLoggedInPredictor = 183
    ComodoDragonSegmentUsage = 184
    ComodoDragonSimpleCache = 185
    ''' <summary>
    ''' LoginStats (186) maps to 8378 and SimpleCache (185) maps to 8377. The two V4 members are
    ''' adjacent because their base codes are adjacent.
    ''' </summary>
    ComodoDragonLoginStats = 186
    ComodoDragonLeakedCredentials = 187
    ComodoDragonCompromisedCredentials = 188
    ''' <summary>
    ''' 8192 + 189 = 8381 is DrameVelV4ComodoDragonQuotaManager, the last ComodoDragon V4 value
    ''' before the MediaHistory pair at 8383 and 8384.
    ''' </summary>
    ComodoDragonQuotaManager = 189
    ComodoDragonDownloadsInProgressRaw = 190
    ComodoDragonMediaHistoryPlaybackSession = 191
    ComodoDragonMediaHistoryPlayback = 192
    ''' <summary>
    ''' DownloadMetadata is in the main block here at 193. ChromiumBased keeps its DownloadMetadata
    ''' in its continuation at 2600.
    ''' </summary>
    ComodoDragonDownloadMetadata = 193
    ComodoDragonPreferences = 194
    ComodoDragonInsecureCredentials = 195
    ComodoDragonAccessContextAuditCookie = 196
    ComodoDragonAccessContextAuditStorage = 197
    ComodoDragonPlatformNotificationsRaw = 198
    ''' <summary>
    ''' 199 fills the 160–199 block. The next member, DipsPopupTracking, is 3800 and not 200,
    ''' because 200 opens ComodoIceDragon.
    ''' </summary>
    ComodoDragonDipsBounceTracking = 199
    ''' <summary>
    ''' 3800 opens the ComodoDragon continuation block, 3800–3839. Its values are shared with the
    ''' ContComodoDragon names.
    ''' </summary>
    ComodoDragonDipsPopupTracking = 3800
    ''' <summary>
    ''' None of 3800–3804 has a V4 member, because 11992–11996 are not declared. Every ComodoDragon
    ''' V4 member maps from the 160–199 block.
    ''' </summary>
    ComodoDragonUrlKeyedMetrics = 3801
    ComodoDragonLocalStorageRaw = 3802
    ComodoDragonSessionStorageRaw = 3803
    ''' <summary>
    ''' 3804 is the last ComodoDragon code, and 3805 to 3839 are free in this continuation block.
    ''' </summary>
    ComodoDragonIndexedDBRaw = 3804

    ''' <summary>
    ''' ComodoIceDragon uses 200–223, leaving 224–239 free. Its DrameVelV4 members are 8392–8408 (8192
    ''' + 200 to 8192 + 216).
    ''' </summary>
    ComodoIceDragonCookies = 200
    ''' <summary>
    ''' 8192 + 201 = 8393 is DrameVelV4ComodoIceDragonDownloads. Cookies (200) maps to 8392, the
    ''' lowest ComodoIceDragon V4 value.
    ''' </summary>
    ComodoIceDragonDownloads = 201
    ComodoIceDragonFormHistory = 202
    ComodoIceDragonHistory = 203
    ''' <summary>
    ''' 8192 + 204 = 8396 is not declared, so SignOns has no V4 member. History (203) and V1Cache
    ''' (205) on either side map to 8395 and 8397.
    ''' </summary>
    ComodoIceDragonSignOns = 204
    ComodoIceDragonV1Cache = 205
    ComodoIceDragonHosts = 206
    ComodoIceDragonInputHistory = 207
    ComodoIceDragonFavicons = 208
    ''' <summary>
    ''' 209 maps to 8401, DrameVelV4ComodoIceDragonV2Cache. V1Cache at 205 and V2Cache at 209 are
    ''' four codes apart, so the two caches are not adjacent.
    ''' </summary>
    ComodoIceDragonV2Cache = 209
    ComodoIceDragonLogins = 210
    ComodoIceDragonReadingList = 211
    ''' <summary>
    ''' Bookmarks (212) maps to 8404. BookmarksJson (213) would give 8405, which is not declared, so
    ''' only the plain bookmarks code has a V4 form.
    ''' </summary>
    ComodoIceDragonBookmarks = 212
    ComodoIceDragonBookmarksJson = 213
    ComodoIceDragonPermissions = 214
    ComodoIceDragonPermissionsHosts = 215
    ComodoIceDragonV42PermissionsPerms = 216
    ComodoIceDragonSession = 217
    ComodoIceDragonSearchEngine = 218
    ''' <summary>
    ''' Origins (219) has no V4 counterpart, because 8411 is not declared. The highest
    ''' ComodoIceDragon V4 value is 8408, which comes from 216.
    ''' </summary>
    ComodoIceDragonOrigins = 219
    ComodoIceDragonContainers = 220
    ComodoIceDragonPreferences = 221
    ComodoIceDragonContentPrefs = 222
    ComodoIceDragonOriginStorage = 223

    ''' <summary>
    ''' CoolNovo uses 240–268 and leaves 269–279 free. Its DrameVelV4 members run from 8433 (8192 +
    ''' 241) to 8445 (8192 + 253).
    ''' </summary>
    CoolNovoArchivedHistory = 240
    CoolNovoCookies = 241
    CoolNovoDownloads = 242
    ''' <summary>
    ''' 8192 + 243 = 8435 is DrameVelV4CoolNovoHistory. CoolNovoArchivedHistory (240) would give
    ''' 8432, which is not declared.
    ''' </summary>
    CoolNovoHistory = 243
    CoolNovoHistoryIndex = 244
    ''' <summary>
    ''' 245 maps to 8437, DrameVelV4CoolNovoLoginData. HistoryIndex (244) would give 8436, which is
    ''' not declared.
    ''' </summary>
    CoolNovoLoginData = 245
    CoolNovoTopSites = 246
    CoolNovoV2Cache = 247
    ''' <summary>
    ''' WebData (248) maps to 8440, and V2Cache (247) and Shortcuts (249) map to 8439 and 8441, so
    ''' three neighbouring base codes give three neighbouring V4 codes.
    ''' </summary>
    CoolNovoWebData = 248
    CoolNovoShortcuts = 249
    CoolNovoSearchKeywords = 250
    CoolNovoAutofillProfile = 251
    CoolNovoCreditCard = 252
    CoolNovoKeywordSearchTerms = 253
    ''' <summary>
    ''' 8192 + 254 = 8446 is not declared. It is one above 8445, the highest CoolNovo V4 value.
    ''' </summary>
    CoolNovoFavicons = 254
    CoolNovoSession = 255
    CoolNovoTabs = 256
    CoolNovoServerCreditCard = 257
    CoolNovoServerAddress = 258
    CoolNovoBookmarks = 259
    CoolNovoHistoryProviderCache = 260
    CoolNovoNetworkActionPredictor = 261
    CoolNovoResourcePrefetchPredictor = 262
    CoolNovoLoggedInPredictor = 263
    CoolNovoSegmentUsage = 264
    CoolNovoPreferences = 265
    CoolNovoLocalStorageRaw = 266
    CoolNovoSessionStorageRaw = 267
    ''' <summary>
    ''' 268 is the last CoolNovo code. This family has no continuation block and declares no Cont
    ''' names.
    ''' </summary>
    CoolNovoIndexedDBRaw = 268

    ''' <summary>
    ''' Flock uses one block per generation: V0 on Mozilla at 280–282, V2 on Mozilla at 320–331, and
    ''' V3 on Chromium at 360–378. The same artifact has a different code in each generation; for
    ''' example, FlockV2MozillaCookies is 320 and FlockV3ChromiumCookies is 361.
    ''' </summary>
    FlockV0MozillaFormHistory = 280
    ''' <summary>
    ''' None of the three V0 codes has a V4 member, because 8472–8474 are not declared. V0 is the
    ''' only Flock generation with none.
    ''' </summary>
    FlockV0MozillaHistory = 281
    FlockV0MozillaPreferences = 282

    ''' <summary>
    ''' 8192 + 320 = 8512 is DrameVelV4FlockV2MozillaCookies. Its V3 counterpart, 361, maps to 8553,
    ''' so the two generations' V4 codes differ by 41.
    ''' </summary>
    FlockV2MozillaCookies = 320
    FlockV2MozillaDownloads = 321
    ''' <summary>
    ''' 8192 + 322 = 8514 is not declared, so FormHistory has no V4 member. Downloads (321) and
    ''' History (323) map to 8513 and 8515.
    ''' </summary>
    FlockV2MozillaFormHistory = 322
    FlockV2MozillaHistory = 323
    ''' <summary>
    ''' 324 maps to 8516, the highest FlockV2Mozilla V4 value.
    ''' </summary>
    FlockV2MozillaV1Cache = 324
    FlockV2MozillaInputHistory = 325
    FlockV2MozillaFavicons = 326
    FlockV2MozillaBookmarks = 327
    FlockV2MozillaBookmarksJson = 328
    FlockV2MozillaPermissions = 329
    FlockV2MozillaSession = 330
    ''' <summary>
    ''' 331 is the last V2 code, and 332 to 359 are free.
    ''' </summary>
    FlockV2MozillaContentPrefs = 331

    FlockV3ChromiumArchivedHistory = 360
    ''' <summary>
    ''' 8192 + 361 = 8553 is DrameVelV4FlockV3ChromiumCookies. ArchivedHistory (360) would give
    ''' 8552, which is not declared.
    ''' </summary>
    FlockV3ChromiumCookies = 361
    FlockV3ChromiumDownloads = 362
    FlockV3ChromiumHistory = 363
    FlockV3ChromiumHistoryIndex = 364
    ''' <summary>
    ''' 365 maps to 8557, DrameVelV4FlockV3ChromiumLoginData. HistoryIndex (364) would give 8556,
    ''' which is not declared.
    ''' </summary>
    FlockV3ChromiumLoginData = 365
    ''' <summary>
    ''' V2Cache is offset 6 here (366), one lower than ChromiumBasedV2Cache at offset 7 (127),
    ''' because this family has no TopSites before it. 8192 + 366 = 8558.
    ''' </summary>
    FlockV3ChromiumV2Cache = 366
    FlockV3ChromiumWebData = 367
    FlockV3ChromiumSearchKeywords = 368
    FlockV3ChromiumAutofillProfile = 369
    FlockV3ChromiumCreditCard = 370
    ''' <summary>
    ''' 371 maps to 8563, DrameVelV4FlockV3ChromiumKeywordSearchTerms, the highest Flock V4 value.
    ''' </summary>
    FlockV3ChromiumKeywordSearchTerms = 371
    FlockV3ChromiumSession = 372
    FlockV3ChromiumTabs = 373
    FlockV3ChromiumServerCreditCard = 374
    FlockV3ChromiumServerAddress = 375
    FlockV3ChromiumBookmarks = 376
    FlockV3ChromiumSegmentUsage = 377
    ''' <summary>
    ''' 378 is the last V3 code, and 379 to 399 are free in that block.
    ''' </summary>
    FlockV3ChromiumPreferences = 378

    ''' <summary>
    ''' GoogleChrome fills 400–439 and continues at 2680–2693, starting with
    ''' GoogleChromePreferences. Those continuation values are also the ContGoogleChrome names.
    ''' </summary>
    GoogleChromeArchivedHistory = 400
    ''' <summary>
    ''' 8192 + 401 = 8593 is DrameVelV4GoogleChromeCookies. ArchivedHistory (400) would give 8592,
    ''' which is not declared.
    ''' </summary>
    GoogleChromeCookies = 401
    GoogleChromeDownloads = 402
    GoogleChromeHistory = 403
    GoogleChromeHistoryIndex = 404
    ''' <summary>
    ''' 405 maps to 8597, DrameVelV4GoogleChromeLoginData. HistoryIndex (404) would give 8596, which
    ''' is not declared.
    ''' </summary>
    GoogleChromeLoginData = 405
    GoogleChromeTopSites = 406
    ''' <summary>
    ''' V1Cache is offset 7 and V2Cache offset 8. Chromium uses the same two offsets (2087, 2088),
    ''' and the two blocks line up for offsets 0–27, so there GoogleChrome code + 1680 is the
    ''' Chromium code. 8192 + 407 = 8599 is not declared.
    ''' </summary>
    GoogleChromeV1Cache = 407
    ''' <summary>
    ''' 408 maps to 8600, DrameVelV4GoogleChromeV2Cache. Because V1Cache sits before it, V2Cache is
    ''' one offset higher here than in ChromiumBased (127).
    ''' </summary>
    GoogleChromeV2Cache = 408
    GoogleChromeWebData = 409
    ''' <summary>
    ''' KeywordSearchTerms (410) maps to 8602 and WebData (409) to 8601. The V4 list declares 8602
    ''' first, which changes neither value.
    ''' </summary>
    GoogleChromeKeywordSearchTerms = 410
    GoogleChromeShortcuts = 411
    GoogleChromeSearchKeywords = 412
    GoogleChromeAutofillProfile = 413
    GoogleChromeCreditCard = 414
    GoogleChromeFavicons = 415
    GoogleChromeSession = 416
    GoogleChromeTabs = 417
    GoogleChromeServerCreditCard = 418
    GoogleChromeServerAddress = 419
    GoogleChromeBookmarks = 420
    GoogleChromeHistoryProviderCache = 421
    GoogleChromeNetworkActionPredictor = 422
    GoogleChromeResourcePrefetchPredictor = 423
    GoogleChromeLoggedInPredictor = 424
    GoogleChromeSegmentUsage = 425
    ''' <summary>
    ''' SimpleCache (426) maps to 8618 and LoginStats (427) to 8619. 1680 higher, the Chromium pair
    ''' 2106 and 2107 map to 10298 and 10299.
    ''' </summary>
    GoogleChromeSimpleCache = 426
    GoogleChromeLoginStats = 427
    ''' <summary>
    ''' 8192 + 428 = 8620 is not declared. This member takes offset 28, where Chromium has
    ''' LeakedCredentials (2108), so from here the GoogleChrome and Chromium offsets differ by one.
    ''' </summary>
    GoogleChromeAppleWebKitCookiesBinary = 428
    GoogleChromeLeakedCredentials = 429
    ''' <summary>
    ''' 430 maps to 8622, DrameVelV4GoogleChromeAndroidOfflinePages. LeakedCredentials at 429 would
    ''' give 8621, which is not declared.
    ''' </summary>
    GoogleChromeAndroidOfflinePages = 430
    GoogleChromeCompromisedCredentials = 431
    ''' <summary>
    ''' 8192 + 432 = 8624 is DrameVelV4GoogleChromeQuotaManager. CompromisedCredentials (431) would
    ''' give 8623, which is not declared.
    ''' </summary>
    GoogleChromeQuotaManager = 432
    GoogleChromeMediaHistoryPlaybackSession = 433
    GoogleChromeMediaHistoryPlayback = 434
    GoogleChromeDownloadsInProgressRaw = 435
    GoogleChromeAndroidCacheBookmarkCache = 436
    GoogleChromeAndroidCacheSearchTerms = 437
    GoogleChromeAndroidTab = 438
    ''' <summary>
    ''' 439 is the last code of the 400–439 block, so Preferences has to go to the continuation at
    ''' 2680.
    ''' </summary>
    GoogleChromeDownloadMetadata = 439
    ''' <summary>
    ''' 2680 opens the GoogleChrome continuation block, 2680–2719.
    ''' DrameVelV4GoogleChromeAppleWebKitCache is 8192 + 2681 = 10873.
    ''' </summary>
    GoogleChromePreferences = 2680
    GoogleChromeAppleWebKitCache = 2681
    GoogleChromeInsecureCredentials = 2682
    GoogleChromeAccessContextAuditCookie = 2683
    GoogleChromeAccessContextAuditStorage = 2684
    GoogleChromeiOSSession = 2685
    ''' <summary>
    ''' 8192 + 2686 = 10878 is not declared. Within the 2680–2693 continuation, only
    ''' AppleWebKitCache (2681) has a V4 member.
    ''' </summary>
    GoogleChromeAppleWebKitDiskCache = 2686
    GoogleChromePlatformNotificationsRaw = 2687
    GoogleChromeDipsBounceTracking = 2688
    GoogleChromeDipsPopupTracking = 2689
    GoogleChromeUrlKeyedMetrics = 2690
    GoogleChromeLocalStorageRaw = 2691
    GoogleChromeSessionStorageRaw = 2692
    ''' <summary>
    ''' 2693 is the last GoogleChrome code. 2694 to 2719 are free, and 2720 opens SamsungInternet.
    ''' </summary>
    GoogleChromeIndexedDBRaw = 2693

    ''' <summary>
    ''' The Internet Explorer artifacts that have no version in their names take 440–444. Each
    ''' engine version gets its own block: V3 at 480, V4 at 520, V5 at 560–563, V10 at 600–610, and
    ''' Xbox at 640–643.
    ''' </summary>
    InternetExplorerFavorite = 440
    ''' <summary>
    ''' 8192 + 441 = 8633 is DrameVelV4InternetExplorerRecoveryStore. InternetExplorerFavorite (440)
    ''' would give 8632, which is not declared.
    ''' </summary>
    InternetExplorerRecoveryStore = 441
    InternetExplorerTabSession = 442
    ''' <summary>
    ''' 8192 + 443 = 8635 is not declared, so TypedUrls has no V4 member. RecoveryStore (441),
    ''' TabSession (442) and TravelLog (444) map to 8633, 8634 and 8636.
    ''' </summary>
    InternetExplorerTypedUrls = 443
    InternetExplorerTravelLog = 444

    ''' <summary>
    ''' V3 (480) and V4 (520) each sit alone in a block of their own. Neither has a V4-range member,
    ''' because 8672 and 8712 are not declared.
    ''' </summary>
    InternetExplorerV3 = 480
    InternetExplorerV4 = 520
    InternetExplorerV5 = 560
    ''' <summary>
    ''' V5Url (561) maps to 8753, V5Redr (562) to 8754 and V5Leak (563) to 8755, so all four V5
    ''' codes have V4 forms.
    ''' </summary>
    InternetExplorerV5Url = 561
    InternetExplorerV5Redr = 562
    InternetExplorerV5Leak = 563
    ''' <summary>
    ''' 600 opens the V10 block. The nine codes 600 to 608 map one for one to 8792–8800.
    ''' </summary>
    InternetExplorerV10 = 600
    ''' <summary>
    ''' AppCache, AppCacheEntry, Container, DependencyEntry, LeakFiles and Partitions follow at
    ''' offsets 1–6. ESEDatabaseBased (1441–1446) and MicrosoftEdge (1481–1486) use the same order
    ''' after their own offset 0.
    ''' </summary>
    InternetExplorerV10AppCache = 601
    InternetExplorerV10AppCacheEntry = 602
    InternetExplorerV10Container = 603
    InternetExplorerV10DependencyEntry = 604
    InternetExplorerV10LeakFiles = 605
    InternetExplorerV10Partitions = 606
    InternetExplorerV10TravelLog = 607
    InternetExplorerV10RecoveryStore = 608
    ''' <summary>
    ''' The two V11 members, 609 and 610, sit inside the V10 block 600–639, not in a block of their
    ''' own. DrameVelV4InternetExplorerV11RoamingTabSession is 8192 + 609 = 8801.
    ''' </summary>
    InternetExplorerV11RoamingTabSession = 609
    ''' <summary>
    ''' 8192 + 610 = 8802 is not declared, so TabMachineInfo has no V4 member. RoamingTabSession
    ''' (609) does have one.
    ''' </summary>
    InternetExplorerV11TabMachineInfo = 610
    InternetExplorerXbox = 640
    InternetExplorerXboxLru = 641
    InternetExplorerXboxRder = 642
    ''' <summary>
    ''' 643 is the last Internet Explorer code. 644 to 679 are free, and 680 opens MozillaBased.
    ''' </summary>
    InternetExplorerXboxKael = 643

    ''' <summary>
    ''' MozillaBased fills 680–719 and continues at 2520–2544, starting with
    ''' MozillaBasedAndroidTabCollections. Those continuation values are shared with the
    ''' ContMozillaBased names.
    ''' </summary>
    MozillaBasedCookies = 680
    ''' <summary>
    ''' Offsets 0–16 here (Cookies through Permissions) match MozillaFirefox and IceCat. For those
    ''' offsets, this code + 40 gives the MozillaFirefox code: 681 + 40 = 721 is
    ''' MozillaFirefoxDownloads. 681 maps to 8873.
    ''' </summary>
    MozillaBasedDownloads = 681
    ''' <summary>
    ''' 682 maps to 8874, DrameVelV4MozillaBasedSignOns. That member is declared last in its V4
    ''' group, which changes nothing because members are matched by value.
    ''' </summary>
    MozillaBasedSignOns = 682
    MozillaBasedV1Cache = 683
    ''' <summary>
    ''' The V1 pair, FormHistory 684 and History 685, has no V4 forms, because 8876 and 8877 are not
    ''' declared. The V3 pair, 686 and 687, maps to 8878 and 8879.
    ''' </summary>
    MozillaBasedV1FormHistory = 684
    MozillaBasedV1History = 685
    MozillaBasedV3FormHistory = 686
    MozillaBasedV3History = 687
    ''' <summary>
    ''' 8192 + 688 = 8880 is DrameVelV4MozillaBasedV2Cache. V1Cache (683) maps to 8875, so both
    ''' cache versions have V4 codes.
    ''' </summary>
    MozillaBasedV2Cache = 688
    MozillaBasedLogins = 689
    MozillaBasedHosts = 690
    MozillaBasedInputHistory = 691
    MozillaBasedFavicons = 692
    MozillaBasedReadingList = 693
    ''' <summary>
    ''' Bookmarks (694) maps to 8886. BookmarksJson (695) would give 8887, which is not declared.
    ''' </summary>
    MozillaBasedBookmarks = 694
    MozillaBasedBookmarksJson = 695
    MozillaBasedPermissions = 696
    MozillaBasedSearchHistory = 697
    MozillaBasedThumbnails = 698
    ''' <summary>
    ''' PermissionsHosts (699) and PermissionsPerms (700) map to 8891 and 8892. In MozillaFirefox
    ''' the same pair sits at offsets 22 and 23 (742, 743), not 19 and 20 as here.
    ''' </summary>
    MozillaBasedPermissionsHosts = 699
    MozillaBasedPermissionsPerms = 700
    ''' <summary>
    ''' AndroidHistory (701) maps to 8893 and AndroidSearchHistory (703) to 8895. AndroidFavicons
    ''' (702) would give 8894, which is not declared.
    ''' </summary>
    MozillaBasedAndroidHistory = 701
    MozillaBasedAndroidFavicons = 702
    MozillaBasedAndroidSearchHistory = 703
    MozillaBasedAndroidThumbnails = 704
    MozillaBasedAndroidBookmarks = 705
    MozillaBasedAndroidDownloads = 706
    MozillaBasedSession = 707
    MozillaBasedSearchEngine = 708
    MozillaBasedOrigins = 709
    MozillaBasedContainers = 710
    MozillaBasedProtections = 711
    ''' <summary>
    ''' 712 maps to 8904, DrameVelV4MozillaBasedAndroidBrowserDbTabs, the highest MozillaBased V4
    ''' value that comes from the 680–719 block.
    ''' </summary>
    MozillaBasedAndroidBrowserDbTabs = 712
    MozillaBasedAndroidRemoteDevices = 713
    MozillaBasedAndroidUrlAnnotations = 714
    MozillaBasedAndroidComponentsDownloads = 715
    MozillaBasedAndroidClients = 716
    MozillaBasedAndroidTopSites = 717
    MozillaBasedAndroidSitePermissions = 718
    ''' <summary>
    ''' 719 fills the block. TabCollections, which comes right after Tabs in MozillaFirefox (758,
    ''' 759), therefore opens the MozillaBased continuation at 2520.
    ''' </summary>
    MozillaBasedAndroidTabs = 719
    ''' <summary>
    ''' 2520 opens the MozillaBased continuation block. DrameVelV4MozillaBasediOSHistory is 8192 + 2526
    ''' = 10718, and the V2 private browsing cache URL member maps to 8192 + 2542 = 10734.
    ''' </summary>
    MozillaBasedAndroidTabCollections = 2520
    MozillaBasedAndroidRecentlyClosedTabs = 2521
    MozillaBasedAndroidSessionStorage = 2522
    MozillaBasedAutofillProfilesAddresses = 2523
    MozillaBasedAutofillProfilesCreditCards = 2524
    MozillaBasedPreferences = 2525
    MozillaBasediOSHistory = 2526
    MozillaBasediOSFavicons = 2527
    MozillaBasediOSBrowserDbTabs = 2528
    MozillaBasediOSRemoteDevices = 2529
    MozillaBasediOSPinnedTopSites = 2530
    MozillaBasediOSCachedTopSites = 2531
    MozillaBasediOSPageMetadata = 2532
    MozillaBasediOSBookmarks = 2533
    MozillaBasedMobileAutofillAddresses = 2534
    MozillaBasedMobileAutofillCreditCards = 2535
    ''' <summary>
    ''' 2536 maps to 10728 and MobileLoginsM (2537) maps to 10729.
    ''' </summary>
    MozillaBasedMobileLoginsL = 2536
    MozillaBasedMobileLoginsM = 2537
    MozillaBasedContentPrefs = 2538
    MozillaBasedRemoteTabs = 2539
    MozillaBasedAndroidLoginException = 2540
    MozillaBasedBounceTracking = 2541
    MozillaBasedPrivateBrowsingV2CacheUrl = 2542
    MozillaBasedSignedInUser = 2543
    ''' <summary>
    ''' 2544 is the last MozillaBased code, and 2545 to 2559 are free. No other family declares a
    ''' PrivateBrowsingV2CacheUrl member like the one at 2542.
    ''' </summary>
    MozillaBasedOriginStorage = 2544

    ''' <summary>
    ''' MozillaFirefox fills 720–759 and continues at 2560–2584. Those continuation values are
    ''' shared with the ContMozillaFirefox names.
    ''' </summary>
    MozillaFirefoxCookies = 720
    ''' <summary>
    ''' Offsets 0–16 match MozillaBased, so subtracting 40 gives the MozillaBased code for those
    ''' offsets: 721 − 40 = 681. 721 maps to 8913.
    ''' </summary>
    MozillaFirefoxDownloads = 721
    MozillaFirefoxSignOns = 722
    ''' <summary>
    ''' 8192 + 723 = 8915 is DrameVelV4MozillaFirefoxV1Cache. SignOns (722) maps to 8914, which is
    ''' declared last in its V4 group.
    ''' </summary>
    MozillaFirefoxV1Cache = 723
    MozillaFirefoxV1FormHistory = 724
    MozillaFirefoxV1History = 725
    ''' <summary>
    ''' V3FormHistory (726) maps to 8918 and V3History (727) to 8919. The V1 pair at 724 and 725
    ''' would give 8916 and 8917, neither of which is declared.
    ''' </summary>
    MozillaFirefoxV3FormHistory = 726
    MozillaFirefoxV3History = 727
    ''' <summary>
    ''' 8192 + 728 = 8920 is DrameVelV4MozillaFirefoxV2Cache, 40 above the MozillaBased value 8880,
    ''' because the two base codes also differ by 40.
    ''' </summary>
    MozillaFirefoxV2Cache = 728
    MozillaFirefoxLogins = 729
    MozillaFirefoxHosts = 730
    MozillaFirefoxInputHistory = 731
    MozillaFirefoxFavicons = 732
    MozillaFirefoxReadingList = 733
    ''' <summary>
    ''' 734 maps to 8926, DrameVelV4MozillaFirefoxBookmarks. BookmarksJson (735) would give 8927,
    ''' which is not declared.
    ''' </summary>
    MozillaFirefoxBookmarks = 734
    MozillaFirefoxBookmarksJson = 735
    MozillaFirefoxPermissions = 736
    ''' <summary>
    ''' From offset 17 this block diverges from MozillaBased. The Android members carry version
    ''' numbers here, and AndroidV14History is 737 (offset 17), where MozillaBased has
    ''' SearchHistory. 737 maps to 8929.
    ''' </summary>
    MozillaFirefoxAndroidV14History = 737
    MozillaFirefoxAndroidV14Favicons = 738
    MozillaFirefoxAndroidV14SearchHistory = 739
    MozillaFirefoxAndroidV14Thumbnails = 740
    MozillaFirefoxAndroidV14Bookmarks = 741
    ''' <summary>
    ''' PermissionsHosts (742) maps to 8934 and V42PermissionsPerms (743) to 8935.
    ''' </summary>
    MozillaFirefoxPermissionsHosts = 742
    MozillaFirefoxV42PermissionsPerms = 743
    MozillaFirefoxAndroidV37Downloads = 744
    MozillaFirefoxSession = 745
    MozillaFirefoxSearchEngine = 746
    MozillaFirefoxOrigins = 747
    MozillaFirefoxContainers = 748
    MozillaFirefoxProtections = 749
    MozillaFirefoxAppleWebKitCookiesBinary = 750
    ''' <summary>
    ''' 751 maps to 8943, DrameVelV4MozillaFirefoxAndroidV41BrowserDbTabs, the highest
    ''' MozillaFirefox V4 value from the 720–759 block.
    ''' </summary>
    MozillaFirefoxAndroidV41BrowserDbTabs = 751
    MozillaFirefoxAndroidV55RemoteDevices = 752
    MozillaFirefoxAndroidV47UrlAnnotations = 753
    MozillaFirefoxAndroidComponentsV79Downloads = 754
    MozillaFirefoxAndroidV44Clients = 755
    MozillaFirefoxAndroidV79TopSites = 756
    MozillaFirefoxAndroidV79SitePermissions = 757
    MozillaFirefoxAndroidV79Tabs = 758
    ''' <summary>
    ''' 759 is the last code of the 720–759 block. Unlike MozillaBased, this family keeps
    ''' TabCollections in its main block.
    ''' </summary>
    MozillaFirefoxAndroidV79TabCollections = 759
    ''' <summary>
    ''' 2560 opens the MozillaFirefox continuation block. DrameVelV4MozillaFirefoxAppleWebKitCache is
    ''' 8192 + 2565 = 10757, and DrameVelV4MozillaFirefoxiOSHistory is 8192 + 2566 = 10758.
    ''' </summary>
    MozillaFirefoxAndroidV82RecentlyClosedTabs = 2560
    MozillaFirefoxAndroidV79SessionStorage = 2561
    MozillaFirefoxAutofillProfilesAddresses = 2562
    MozillaFirefoxAutofillProfilesCreditCards = 2563
    MozillaFirefoxPreferences = 2564
    MozillaFirefoxAppleWebKitCache = 2565
    MozillaFirefoxiOSHistory = 2566
    MozillaFirefoxiOSFavicons = 2567
    MozillaFirefoxiOSBrowserDbTabs = 2568
    MozillaFirefoxiOSRemoteDevices = 2569
    MozillaFirefoxiOSPinnedTopSites = 2570
    MozillaFirefoxiOSCachedTopSites = 2571
    MozillaFirefoxiOSPageMetadata = 2572
    ''' <summary>
    ''' 2573 maps to 10765, DrameVelV4MozillaFirefoxiOSBookmarks.
    ''' </summary>
    MozillaFirefoxiOSBookmarks = 2573
    MozillaFirefoxMobileAutofillAddresses = 2574
    MozillaFirefoxMobileAutofillCreditCards = 2575
    ''' <summary>
    ''' 2576 maps to 10768 and MobileLoginsM (2577) maps to 10769, the same pattern as the
    ''' MozillaBased pair at 2536 and 2537.
    ''' </summary>
    MozillaFirefoxMobileLoginsL = 2576
    MozillaFirefoxMobileLoginsM = 2577
    MozillaFirefoxAppleWebKitDiskCache = 2578
    MozillaFirefoxContentPrefs = 2579
    MozillaFirefoxRemoteTabs = 2580
    MozillaFirefoxAndroidLoginException = 2581
    MozillaFirefoxBounceTracking = 2582
    MozillaFirefoxSignedInUser = 2583
    ''' <summary>
    ''' 2584 is the last MozillaFirefox code. 2585 to 2599 are free, and 2600 opens the
    ''' ChromiumBased continuation.
    ''' </summary>
    MozillaFirefoxOriginStorage = 2584

    ''' <summary>
    ''' Netscape V4 uses 760–763 and V6 uses 800–804. NetscapeBookmarks (803) has no version in its
    ''' name but sits in the V6 block. Each BigEndian member is its own code, one above its plain
    ''' form: 761 after 760, 763 after 762.
    ''' </summary>
    NetscapeV4Cache = 760
    NetscapeV4CacheBigEndian = 761
    NetscapeV4History = 762
    NetscapeV4HistoryBigEndian = 763

    NetscapeV6FormHistory = 800
    ''' <summary>
    ''' 8192 + 801 = 8993 is not declared, so V6History has no V4 member, unlike V6V1Cache (802).
    ''' </summary>
    NetscapeV6History = 801
    NetscapeV6V1Cache = 802
    NetscapeBookmarks = 803
    ''' <summary>
    ''' 804 is the last Netscape code. 805 to 839 are free, and 840 opens OperaBlink.
    ''' </summary>
    NetscapeV6Preferences = 804

    ''' <summary>
    ''' OperaBlink fills 840–879 and continues at 2840–2864. That continuation also holds the Opera
    ''' iOS, Android and AppleWebKit members, whose names have no Blink in them. Every value in it
    ''' is also a ContOpera name.
    ''' </summary>
    OperaBlinkArchivedHistory = 840
    ''' <summary>
    ''' 8192 + 841 = 8033 + 1000 = 9033 is DrameVelV4OperaBlinkCookies. ArchivedHistory (840) would
    ''' give 9032, which is not declared.
    ''' </summary>
    OperaBlinkCookies = 841
    OperaBlinkDownloads = 842
    OperaBlinkHistory = 843
    OperaBlinkHistoryIndex = 844
    ''' <summary>
    ''' 845 maps to 9037, DrameVelV4OperaBlinkLoginData. HistoryIndex (844) would give 9036, which
    ''' is not declared.
    ''' </summary>
    OperaBlinkLoginData = 845
    ''' <summary>
    ''' Stash (846) and Thumbnails (847) take offsets 6 and 7. This pushes V2Cache to offset 8 (848,
    ''' mapping to 9040), where ChromiumBased has WebData.
    ''' </summary>
    OperaBlinkStash = 846
    OperaBlinkThumbnails = 847
    OperaBlinkV2Cache = 848
    ''' <summary>
    ''' WebData (849) maps to 9041. Favorites (850) would give 9042, which is not declared.
    ''' </summary>
    OperaBlinkWebData = 849
    OperaBlinkFavorites = 850
    OperaBlinkSearchKeywords = 851
    OperaBlinkAutofillProfile = 852
    OperaBlinkCreditCard = 853
    ''' <summary>
    ''' 854 maps to 9046, DrameVelV4OperaBlinkKeywordSearchTerms. Here it is offset 14, far from the
    ''' offset 9 it has in ChromiumBased.
    ''' </summary>
    OperaBlinkKeywordSearchTerms = 854
    OperaBlinkFavicons = 855
    ''' <summary>
    ''' OperaBlink has two session codes, V30Session (856) and V15Session (865), and two bookmark
    ''' codes, Bookmarks (859) and V15Bookmarks (861). Each is its own value, so they must be
    ''' handled as separate cases.
    ''' </summary>
    OperaBlinkV30Session = 856
    OperaBlinkServerCreditCard = 857
    OperaBlinkServerAddress = 858
    OperaBlinkBookmarks = 859
    OperaBlinkHistoryProviderCache = 860
    OperaBlinkV15Bookmarks = 861
    OperaBlinkNetworkActionPredictor = 862
    OperaBlinkResourcePrefetchPredictor = 863
    OperaBlinkLoggedInPredictor = 864
    OperaBlinkV15Session = 865
    ''' <summary>
    ''' Shortcuts is offset 26 here (866, mapping to 9058), much later than in the other Chromium
    ''' families.
    ''' </summary>
    OperaBlinkShortcuts = 866
    OperaBlinkSegmentUsage = 867
    ''' <summary>
    ''' SimpleCache (868) maps to 9060 and LoginStats (871) maps to 9063.
    ''' </summary>
    OperaBlinkSimpleCache = 868
    OperaBlinkTopSites = 869
    OperaBlinkTabs = 870
    OperaBlinkLoginStats = 871
    OperaBlinkLeakedCredentials = 872
    OperaBlinkCompromisedCredentials = 873
    ''' <summary>
    ''' 874 maps to 9066, DrameVelV4OperaBlinkQuotaManager. The MediaHistory pair, 876 and 877, maps
    ''' to 9068 and 9069.
    ''' </summary>
    OperaBlinkQuotaManager = 874
    OperaBlinkDownloadsInProgressRaw = 875
    OperaBlinkMediaHistoryPlaybackSession = 876
    OperaBlinkMediaHistoryPlayback = 877
    OperaBlinkPreferences = 878
    ''' <summary>
    ''' 879 fills the 840–879 block.
    ''' </summary>
    OperaBlinkInsecureCredentials = 879
    ''' <summary>
    ''' 2840 opens the Opera continuation block. DrameVelV4OperaAppleWebKitCache is 8192 + 2841 =
    ''' 11033, and DrameVelV4OperaiOSHistory is 8192 + 2842 = 11034.
    ''' </summary>
    OperaAppleWebKitCookiesBinary = 2840
    OperaAppleWebKitCache = 2841
    OperaiOSHistory = 2842
    OperaiOSFavorites = 2843
    OperaiOSTabs = 2844
    OperaAndroidSavedPages = 2845
    OperaAndroidDownloads = 2846
    OperaiOSSpeedDial = 2847
    OperaAndroidRecentlyClosedTabs = 2848
    OperaAndroidHistoryAll = 2849
    OperaAppleWebKitDiskCache = 2850
    OperaiOSSite = 2851
    ''' <summary>
    ''' From 2852 to 2857 the names return to the OperaBlink prefix. None of these six has a V4
    ''' member, because 11044–11049 are not declared.
    ''' </summary>
    OperaBlinkPlatformNotificationsRaw = 2852
    OperaBlinkDipsBounceTracking = 2853
    OperaBlinkDipsPopupTracking = 2854
    OperaBlinkLocalStorageRaw = 2855
    OperaBlinkSessionStorageRaw = 2856
    OperaBlinkIndexedDBRaw = 2857
    OperaiOSTabGroup = 2858
    OperaAndroidTabGroups = 2859
    OperaAndroidSession = 2860
    OperaAndroidSessionTab = 2861
    OperaAndroidSessionRecentlyClosedTab = 2862
    OperaAndroidTabScreenshots = 2863
    ''' <summary>
    ''' 2864 is the last code of the Opera continuation. 2865 to 2879 are free, and 2880 opens the
    ''' Chromium continuation.
    ''' </summary>
    OperaAndroidTabImageUrls = 2864

    ''' <summary>
    ''' OperaPresto has its own block, 880–891, separate from OperaBlink. The members are not
    ''' declared in numeric order: V10History is 880 and V3History is 881.
    ''' </summary>
    OperaPrestoV10History = 880
    OperaPrestoV3History = 881
    ''' <summary>
    ''' 8192 + 882 = 9074 is not declared. Among the OperaPresto codes, only TypedHistory (887) and
    ''' SearchFieldHistory (888) have V4 forms.
    ''' </summary>
    OperaPrestoV4Cache = 882
    OperaPrestoV4Cookies = 883
    OperaPrestoV4Downloads = 884
    OperaPrestoV4VisitedLinks = 885
    OperaPrestoV9Thumbnails = 886
    OperaPrestoV9TypedHistory = 887
    OperaPrestoV10SearchFieldHistory = 888
    OperaPrestoV9Favicons = 889
    OperaPrestoV3Bookmarks = 890
    ''' <summary>
    ''' 891 is the last OperaPresto code. 892 to 919 are free, and 920 opens PaleMoon.
    ''' </summary>
    OperaPrestoV7Notes = 891

    ''' <summary>
    ''' PaleMoon uses 920–946. Its DrameVelV4 members run from 9112 (8192 + 920) to 9135 (8192 + 943).
    ''' </summary>
    PaleMoonCookies = 920
    ''' <summary>
    ''' 8192 + 921 = 9113 is DrameVelV4PaleMoonDownloads.
    ''' </summary>
    PaleMoonDownloads = 921
    ''' <summary>
    ''' PaleMoon has a single FormHistory and a single History, with no version in their names. 922
    ''' and 923 map to 9114 and 9115.
    ''' </summary>
    PaleMoonFormHistory = 922
    PaleMoonHistory = 923
    ''' <summary>
    ''' 924 maps to 9116, DrameVelV4PaleMoonSignOns, which is declared last in its V4 group.
    ''' </summary>
    PaleMoonSignOns = 924
    ''' <summary>
    ''' 925 maps to 9117, DrameVelV4PaleMoonV1Cache. V2Cache is at 932 (9124), seven codes later.
    ''' </summary>
    PaleMoonV1Cache = 925
    PaleMoonHosts = 926
    PaleMoonInputHistory = 927
    PaleMoonFavicons = 928
    ''' <summary>
    ''' Bookmarks (929) maps to 9121. BookmarksJson (930) would give 9122, which is not declared.
    ''' </summary>
    PaleMoonBookmarks = 929
    PaleMoonBookmarksJson = 930
    PaleMoonPermissions = 931
    PaleMoonV2Cache = 932
    ''' <summary>
    ''' 933 maps to 9125, DrameVelV4PaleMoonPermissionsHosts.
    ''' </summary>
    PaleMoonPermissionsHosts = 933
    ''' <summary>
    ''' AndroidHistory (934) maps to 9126 and AndroidBookmarks (938) to 9130. The Android codes
    ''' between them, 935–937, have no V4 forms.
    ''' </summary>
    PaleMoonAndroidHistory = 934
    PaleMoonAndroidFavicons = 935
    PaleMoonAndroidSearchHistory = 936
    PaleMoonAndroidThumbnails = 937
    PaleMoonAndroidBookmarks = 938
    PaleMoonSession = 939
    PaleMoonSearchEngine = 940
    PaleMoonLogins = 941
    PaleMoonAndroidBrowserDbTabs = 942
    PaleMoonV28PermissionsPerms = 943
    PaleMoonPreferences = 944
    PaleMoonContentPrefs = 945
    ''' <summary>
    ''' 946 is the last PaleMoon code, and 947 to 959 are free.
    ''' </summary>
    PaleMoonOriginStorage = 946

    ''' <summary>
    ''' SeaMonkey uses 960–984. Its DrameVelV4 members run from 9152 (8192 + 960) to 9169 (8192 + 977).
    ''' </summary>
    SeaMonkeyCookies = 960
    ''' <summary>
    ''' 8192 + 961 = 9153 is DrameVelV4SeaMonkeyDownloads.
    ''' </summary>
    SeaMonkeyDownloads = 961
    SeaMonkeySignOns = 962
    SeaMonkeyV1Cache = 963
    SeaMonkeyV1FormHistory = 964
    ''' <summary>
    ''' 8192 + 965 = 9157 is not declared, so V1History has no V4 member. V2History (967) maps to
    ''' 9159.
    ''' </summary>
    SeaMonkeyV1History = 965
    SeaMonkeyV2FormHistory = 966
    SeaMonkeyV2History = 967
    SeaMonkeyHosts = 968
    SeaMonkeyInputHistory = 969
    SeaMonkeyLogins = 970
    ''' <summary>
    ''' 971 maps to 9163, DrameVelV4SeaMonkeyV2Cache, and V1Cache (963) maps to 9155.
    ''' </summary>
    SeaMonkeyV2Cache = 971
    SeaMonkeyFavicons = 972
    ''' <summary>
    ''' 973 maps to 9165, DrameVelV4SeaMonkeyBookmarks.
    ''' </summary>
    SeaMonkeyBookmarks = 973
    SeaMonkeyBookmarksJson = 974
    SeaMonkeyPermissions = 975
    ''' <summary>
    ''' PermissionsHosts (976) maps to 9168 and PermissionsPerms (977) to 9169.
    ''' </summary>
    SeaMonkeyPermissionsHosts = 976
    SeaMonkeyPermissionsPerms = 977
    SeaMonkeySession = 978
    SeaMonkeySearchEngine = 979
    SeaMonkeyPreferences = 980
    SeaMonkeyContentPrefs = 981
    SeaMonkeyLinuxDownloads = 982
    SeaMonkeyUrlBarHistory = 983
    ''' <summary>
    ''' 984 is the last SeaMonkey code, and 985 to 999 are free.
    ''' </summary>
    SeaMonkeyOriginStorage = 984

    ''' <summary>
    ''' Torch uses 1000–1034. TorchAcceleratedDownloads (1010) maps to
    ''' DrameVelV4TorchAcceleratedDownloads, 9202.
    ''' </summary>
    TorchArchivedHistory = 1000
    ''' <summary>
    ''' 8192 + 1001 = 9193 is DrameVelV4TorchCookies. TorchArchivedHistory (1000) would give 9192,
    ''' which is not declared.
    ''' </summary>
    TorchCookies = 1001
    TorchDownloads = 1002
    TorchHistory = 1003
    TorchHistoryIndex = 1004
    TorchLoginData = 1005
    TorchTopSites = 1006
    ''' <summary>
    ''' 1007 maps to 9199, DrameVelV4TorchV2Cache. Offsets 0–9, from ArchivedHistory to Shortcuts,
    ''' match ComodoDragon (160–169).
    ''' </summary>
    TorchV2Cache = 1007
    TorchWebData = 1008
    ''' <summary>
    ''' Shortcuts (1009) maps to 9201. AcceleratedDownloads follows at 1010, where ComodoDragon has
    ''' SearchKeywords, so the two families diverge from offset 10.
    ''' </summary>
    TorchShortcuts = 1009
    TorchAcceleratedDownloads = 1010
    TorchSearchKeywords = 1011
    TorchAutofillProfile = 1012
    TorchCreditCard = 1013
    ''' <summary>
    ''' 1014 maps to 9206, DrameVelV4TorchKeywordSearchTerms.
    ''' </summary>
    TorchKeywordSearchTerms = 1014
    TorchFavicons = 1015
    TorchSession = 1016
    TorchTabs = 1017
    TorchServerCreditCard = 1018
    TorchServerAddress = 1019
    TorchBookmarks = 1020
    TorchHistoryProviderCache = 1021
    TorchNetworkActionPredictor = 1022
    TorchResourcePrefetchPredictor = 1023
    TorchLoggedInPredictor = 1024
    TorchSegmentUsage = 1025
    ''' <summary>
    ''' SimpleCache (1026), LoginStats (1027) and QuotaManager (1028) map to 9218, 9219 and 9220,
    ''' three consecutive V4 codes.
    ''' </summary>
    TorchSimpleCache = 1026
    TorchLoginStats = 1027
    TorchQuotaManager = 1028
    TorchDownloadMetadata = 1029
    TorchPreferences = 1030
    TorchPlatformNotificationsRaw = 1031
    TorchLocalStorageRaw = 1032
    TorchSessionStorageRaw = 1033
    ''' <summary>
    ''' 1034 is the last Torch code, and 1035 to 1039 are free.
    ''' </summary>
    TorchIndexedDBRaw = 1034

    ''' <summary>
    ''' Wyzo uses 1040–1056. Only four codes have DrameVelV4 members, from 9232 to 9239.
    ''' </summary>
    WyzoCookies = 1040
    ''' <summary>
    ''' 8192 + 1041 = 9233 is DrameVelV4WyzoDownloads.
    ''' </summary>
    WyzoDownloads = 1041
    WyzoSignOns = 1042
    ''' <summary>
    ''' Wyzo has a V0 pair (1043, 1044) and a V3 pair (1046, 1047) of form history and history. Of
    ''' the four, only V3History has a V4 form, 9239.
    ''' </summary>
    WyzoV0FormHistory = 1043
    WyzoV0History = 1044
    ''' <summary>
    ''' 1045 maps to 9237, DrameVelV4WyzoV1Cache.
    ''' </summary>
    WyzoV1Cache = 1045
    WyzoV3FormHistory = 1046
    WyzoV3History = 1047
    WyzoInputHistory = 1048
    WyzoFavicons = 1049
    WyzoBookmarks = 1050
    WyzoBookmarksJson = 1051
    WyzoPermissions = 1052
    WyzoSession = 1053
    WyzoSearchEngine = 1054
    WyzoPreferences = 1055
    ''' <summary>
    ''' 1056 is the last Wyzo code, and 1057 to 1079 are free.
    ''' </summary>
    WyzoContentPrefs = 1056

    ''' <summary>
    ''' KMeleon uses 1080–1096. Its DrameVelV4 members run from 9272 (8192 + 1080) to 9285 (8192 +
    ''' 1093).
    ''' </summary>
    KMeleonCookies = 1080
    ''' <summary>
    ''' 8192 + 1081 = 9273 is DrameVelV4KMeleonDownloads.
    ''' </summary>
    KMeleonDownloads = 1081
    KMeleonSignOns = 1082
    KMeleonV0FormHistory = 1083
    KMeleonV0History = 1084
    ''' <summary>
    ''' 1085 maps to 9277, DrameVelV4KMeleonV1Cache.
    ''' </summary>
    KMeleonV1Cache = 1085
    ''' <summary>
    ''' V1FormHistory (1086) and V1History (1087) map to 9278 and 9279. The V0 pair at 1083 and 1084
    ''' has no V4 forms.
    ''' </summary>
    KMeleonV1FormHistory = 1086
    KMeleonV1History = 1087
    KMeleonHosts = 1088
    KMeleonInputHistory = 1089
    KMeleonFavicons = 1090
    KMeleonPermissions = 1091
    ''' <summary>
    ''' V2Cache (1092) maps to 9284.
    ''' </summary>
    KMeleonV2Cache = 1092
    KMeleonPermissionsHosts = 1093
    KMeleonBookmarks = 1094
    KMeleonPreferences = 1095
    ''' <summary>
    ''' 1096 is the last KMeleon code, and 1097 to 1119 are free.
    ''' </summary>
    KMeleonContentPrefs = 1096

    ''' <summary>
    ''' SRWareIron fills 1120–1159 and continues at 2920–2927, starting with
    ''' AccessContextAuditStorage. Those eight values are also the ContSRWareIron names.
    ''' </summary>
    SRWareIronArchivedHistory = 1120
    ''' <summary>
    ''' 8192 + 1121 = 9313 is DrameVelV4SRWareIronCookies.
    ''' </summary>
    SRWareIronCookies = 1121
    SRWareIronDownloads = 1122
    SRWareIronHistory = 1123
    SRWareIronHistoryIndex = 1124
    SRWareIronLoginData = 1125
    SRWareIronTopSites = 1126
    ''' <summary>
    ''' V1Cache (1127) would give 9319, which is not declared. V2Cache (1128) maps to 9320.
    ''' </summary>
    SRWareIronV1Cache = 1127
    SRWareIronV2Cache = 1128
    SRWareIronWebData = 1129
    ''' <summary>
    ''' 1130 maps to 9322, DrameVelV4SRWareIronKeywordSearchTerms. Offsets 0–28 match GoogleChrome
    ''' up to AppleWebKitCookiesBinary (428), so 1130 − 720 = 410, GoogleChromeKeywordSearchTerms.
    ''' </summary>
    SRWareIronKeywordSearchTerms = 1130
    SRWareIronShortcuts = 1131
    SRWareIronSearchKeywords = 1132
    SRWareIronAutofillProfile = 1133
    SRWareIronCreditCard = 1134
    SRWareIronFavicons = 1135
    SRWareIronSession = 1136
    SRWareIronTabs = 1137
    SRWareIronServerCreditCard = 1138
    SRWareIronServerAddress = 1139
    SRWareIronBookmarks = 1140
    SRWareIronHistoryProviderCache = 1141
    SRWareIronNetworkActionPredictor = 1142
    SRWareIronResourcePrefetchPredictor = 1143
    SRWareIronLoggedInPredictor = 1144
    SRWareIronSegmentUsage = 1145
    ''' <summary>
    ''' SimpleCache (1146) and LoginStats (1147) map to 9338 and 9339.
    ''' </summary>
    SRWareIronSimpleCache = 1146
    SRWareIronLoginStats = 1147
    ''' <summary>
    ''' AndroidOfflinePages is offset 28 here (1148, mapping to 9340) and comes before
    ''' LeakedCredentials. In GoogleChrome it is 430, after LeakedCredentials (429).
    ''' </summary>
    SRWareIronAndroidOfflinePages = 1148
    SRWareIronLeakedCredentials = 1149
    SRWareIronCompromisedCredentials = 1150
    ''' <summary>
    ''' 1151 maps to 9343, DrameVelV4SRWareIronQuotaManager. The MediaHistory pair, 1154 and 1155,
    ''' maps to 9346 and 9347.
    ''' </summary>
    SRWareIronQuotaManager = 1151
    SRWareIronDownloadsInProgressRaw = 1152
    SRWareIronAndroidTab = 1153
    SRWareIronMediaHistoryPlaybackSession = 1154
    SRWareIronMediaHistoryPlayback = 1155
    SRWareIronDownloadMetadata = 1156
    SRWareIronPreferences = 1157
    SRWareIronInsecureCredentials = 1158
    ''' <summary>
    ''' 1159 fills the block. Its partner AccessContextAuditStorage therefore opens the continuation
    ''' at 2920.
    ''' </summary>
    SRWareIronAccessContextAuditCookie = 1159
    ''' <summary>
    ''' 2920 opens the SRWareIron continuation block, 2920–2959. Its values are shared with the
    ''' ContSRWareIron names.
    ''' </summary>
    SRWareIronAccessContextAuditStorage = 2920
    SRWareIronPlatformNotificationsRaw = 2921
    SRWareIronDipsBounceTracking = 2922
    SRWareIronDipsPopupTracking = 2923
    SRWareIronUrlKeyedMetrics = 2924
    SRWareIronLocalStorageRaw = 2925
    SRWareIronSessionStorageRaw = 2926
    ''' <summary>
    ''' 2927 is the last SRWareIron code, and 2928 to 2959 are free.
    ''' </summary>
    SRWareIronIndexedDBRaw = 2927

    ''' <summary>
    ''' Browser360 uses 1160–1193. Browser360Security (1560) and Browser360Speed (1640) are separate
    ''' families with their own blocks, so the same artifact has three codes: Cookies is 1161, 1561
    ''' and 1641.
    ''' </summary>
    Browser360ArchivedHistory = 1160
    ''' <summary>
    ''' 8192 + 1161 = 9353 is DrameVelV4Browser360Cookies.
    ''' </summary>
    Browser360Cookies = 1161
    ''' <summary>
    ''' CrossDomain takes offset 2 and pushes Downloads to 1163. 8192 + 1162 = 9354 is not declared,
    ''' which is why the V4 list goes from 9353 to 9355.
    ''' </summary>
    Browser360CrossDomain = 1162
    Browser360Downloads = 1163
    ''' <summary>
    ''' 1164 maps to 9356, DrameVelV4Browser360History.
    ''' </summary>
    Browser360History = 1164
    Browser360HistoryIndex = 1165
    ''' <summary>
    ''' 1166 maps to 9358, DrameVelV4Browser360LoginData.
    ''' </summary>
    Browser360LoginData = 1166
    Browser360TopSites = 1167
    Browser360V1Cache = 1168
    ''' <summary>
    ''' 1169 maps to 9361. V1Cache (1168) would give 9360, which is not declared.
    ''' </summary>
    Browser360V2Cache = 1169
    Browser360WebData = 1170
    ''' <summary>
    ''' KeywordSearchTerms (1171) maps to 9363 and WebData (1170) to 9362.
    ''' </summary>
    Browser360KeywordSearchTerms = 1171
    Browser360Shortcuts = 1172
    Browser360SearchKeywords = 1173
    Browser360AutofillProfile = 1174
    Browser360CreditCard = 1175
    Browser360Favicons = 1176
    Browser360Session = 1177
    Browser360Tabs = 1178
    Browser360ServerCreditCard = 1179
    Browser360ServerAddress = 1180
    Browser360Bookmarks = 1181
    Browser360HistoryProviderCache = 1182
    Browser360NetworkActionPredictor = 1183
    Browser360ResourcePrefetchPredictor = 1184
    Browser360LoggedInPredictor = 1185
    Browser360SegmentUsage = 1186
    ''' <summary>
    ''' 1187 maps to 9379, DrameVelV4Browser360SimpleCache.
    ''' </summary>
    Browser360SimpleCache = 1187
    Browser360LastUrls = 1188
    ''' <summary>
    ''' Browser360 and Browser360Speed share offsets 0–28, so up to LastUrls a Speed code is this
    ''' family's code + 480 (History is 1164 here and 1644 there). From offset 29 Speed inserts
    ''' LoginStats, so QuotaManager is 1189 here (9381 in V4) but 1670 there.
    ''' </summary>
    Browser360QuotaManager = 1189
    Browser360Preferences = 1190
    Browser360LocalStorageRaw = 1191
    Browser360SessionStorageRaw = 1192
    ''' <summary>
    ''' 1193 is the last Browser360 code, and 1194 to 1199 are free.
    ''' </summary>
    Browser360IndexedDBRaw = 1193

    ''' <summary>
    ''' ComodoChromodo uses 1200–1230. Its codes are separate from both ComodoDragon and
    ''' ComodoIceDragon.
    ''' </summary>
    ComodoChromodoCookies = 1200
    ''' <summary>
    ''' 8192 + 1201 = 9393 is DrameVelV4ComodoChromodoDownloads.
    ''' </summary>
    ComodoChromodoDownloads = 1201
    ComodoChromodoHistory = 1202
    ''' <summary>
    ''' 1203 maps to 9395, DrameVelV4ComodoChromodoLoginData.
    ''' </summary>
    ComodoChromodoLoginData = 1203
    ComodoChromodoTopSites = 1204
    ''' <summary>
    ''' 1205 maps to 9397. This family has no ArchivedHistory or HistoryIndex, so V2Cache is offset
    ''' 5.
    ''' </summary>
    ComodoChromodoV2Cache = 1205
    ComodoChromodoWebData = 1206
    ComodoChromodoShortcuts = 1207
    ComodoChromodoSearchKeywords = 1208
    ComodoChromodoAutofillProfile = 1209
    ComodoChromodoCreditCard = 1210
    ''' <summary>
    ''' KeywordSearchTerms is offset 11 (1211, mapping to 9403), after CreditCard.
    ''' </summary>
    ComodoChromodoKeywordSearchTerms = 1211
    ComodoChromodoFavicons = 1212
    ComodoChromodoSession = 1213
    ComodoChromodoTabs = 1214
    ComodoChromodoServerCreditCard = 1215
    ComodoChromodoServerAddress = 1216
    ComodoChromodoBookmarks = 1217
    ComodoChromodoHistoryProviderCache = 1218
    ComodoChromodoNetworkActionPredictor = 1219
    ComodoChromodoResourcePrefetchPredictor = 1220
    ComodoChromodoLoggedInPredictor = 1221
    ComodoChromodoSegmentUsage = 1222
    ''' <summary>
    ''' SimpleCache (1223), LoginStats (1224) and QuotaManager (1225) map to 9415, 9416 and 9417.
    ''' </summary>
    ComodoChromodoSimpleCache = 1223
    ComodoChromodoLoginStats = 1224
    ComodoChromodoQuotaManager = 1225
    ComodoChromodoPreferences = 1226
    ComodoChromodoPlatformNotificationsRaw = 1227
    ComodoChromodoLocalStorageRaw = 1228
    ComodoChromodoSessionStorageRaw = 1229
    ''' <summary>
    ''' 1230 is the last ComodoChromodo code, and 1231 to 1239 are free.
    ''' </summary>
    ComodoChromodoIndexedDBRaw = 1230

    ''' <summary>
    ''' Sleipnir spans two adjacent blocks plus one continuation. 1240–1279 holds the Chromium
    ''' members and the two InternetExplorer members. 1280–1304 holds the AppleWebKit, macOS,
    ''' Android and iOS members. 3960–3961 holds SessionStorageRaw and IndexedDBRaw, shared with the
    ''' ContSleipnir names.
    ''' </summary>
    SleipnirChromiumArchivedHistory = 1240
    ''' <summary>
    ''' 8192 + 1241 = 9433 is DrameVelV4SleipnirChromiumCookies.
    ''' </summary>
    SleipnirChromiumCookies = 1241
    SleipnirChromiumDownloads = 1242
    SleipnirChromiumHistory = 1243
    SleipnirChromiumHistoryIndex = 1244
    ''' <summary>
    ''' 1245 maps to 9437, DrameVelV4SleipnirChromiumLoginData.
    ''' </summary>
    SleipnirChromiumLoginData = 1245
    SleipnirChromiumTopSites = 1246
    ''' <summary>
    ''' V2Cache (1247) maps to 9439 and WebData (1248) to 9440.
    ''' </summary>
    SleipnirChromiumV2Cache = 1247
    SleipnirChromiumWebData = 1248
    ''' <summary>
    ''' KeywordSearchTerms (1249) and Shortcuts (1250) map to 9441 and 9442.
    ''' </summary>
    SleipnirChromiumKeywordSearchTerms = 1249
    SleipnirChromiumShortcuts = 1250
    SleipnirChromiumSearchKeywords = 1251
    SleipnirChromiumAutofillProfile = 1252
    SleipnirChromiumCreditCard = 1253
    SleipnirChromiumFavicons = 1254
    SleipnirChromiumSession = 1255
    SleipnirChromiumTabs = 1256
    SleipnirChromiumServerCreditCard = 1257
    SleipnirChromiumServerAddress = 1258
    ''' <summary>
    ''' These two InternetExplorer members sit inside the Chromium block. Their DrameVelV4 members are
    ''' 9451 and 9452, not InternetExplorer's own 8752 (8192 + 560) and 8792 (8192 + 600).
    ''' </summary>
    SleipnirInternetExplorerV5 = 1259
    SleipnirInternetExplorerV10 = 1260
    ''' <summary>
    ''' The Chromium members resume after the two InternetExplorer codes, so HistoryProviderCache is
    ''' offset 21 here (1261 − 1240).
    ''' </summary>
    SleipnirChromiumHistoryProviderCache = 1261
    SleipnirChromiumNetworkActionPredictor = 1262
    SleipnirChromiumResourcePrefetchPredictor = 1263
    SleipnirChromiumLoggedInPredictor = 1264
    SleipnirChromiumSegmentUsage = 1265
    ''' <summary>
    ''' SimpleCache (1266), LoginStats (1267) and QuotaManager (1268) map to 9458, 9459 and 9460.
    ''' </summary>
    SleipnirChromiumSimpleCache = 1266
    SleipnirChromiumLoginStats = 1267
    SleipnirChromiumQuotaManager = 1268
    SleipnirChromiumDownloadsInProgressRaw = 1269
    SleipnirChromiumDownloadMetadata = 1270
    SleipnirChromiumPreferences = 1271
    ''' <summary>
    ''' 1272 maps to 9464 and MediaHistoryPlayback (1273) maps to 9465.
    ''' </summary>
    SleipnirChromiumMediaHistoryPlaybackSession = 1272
    SleipnirChromiumMediaHistoryPlayback = 1273
    SleipnirChromiumInsecureCredentials = 1274
    SleipnirChromiumPlatformNotificationsRaw = 1275
    SleipnirChromiumDipsBounceTracking = 1276
    SleipnirChromiumDipsPopupTracking = 1277
    SleipnirChromiumUrlKeyedMetrics = 1278
    ''' <summary>
    ''' 1279 fills the 1240–1279 block, so the Chromium SessionStorageRaw and IndexedDBRaw codes
    ''' move to 3960. The second Sleipnir block, 1280 onward, already holds other members.
    ''' </summary>
    SleipnirChromiumLocalStorageRaw = 1279
    ''' <summary>
    ''' 3960 continues the Sleipnir Chromium members because 1240–1279 is full.
    ''' </summary>
    SleipnirChromiumSessionStorageRaw = 3960
    ''' <summary>
    ''' 3961 is the last Sleipnir code in that continuation, and 3962 to 3999 are free.
    ''' </summary>
    SleipnirChromiumIndexedDBRaw = 3961

    ''' <summary>
    ''' 1280 starts the second Sleipnir block. DrameVelV4SleipnirAppleWebKitCache is 8192 + 1280 =
    ''' 9472, and the history plist maps to 9473.
    ''' </summary>
    SleipnirAppleWebKitCache = 1280
    SleipnirAppleWebKitHistoryBinaryPlist = 1281
    SleipnirAppleWebKitCookiesBinary = 1282
    SleipnirAppleWebKitWebpageIcons = 1283
    ''' <summary>
    ''' 8192 + 1284 = 9476 is not declared. In the 1280–1304 block, only AppleWebKitCache and
    ''' AppleWebKitHistoryBinaryPlist have V4 forms.
    ''' </summary>
    SleipnirmacOSHistory = 1284
    SleipnirmacOSDownloads = 1285
    SleipnirmacOSBookmarks = 1286
    SleipnirmacOSSearchHistory = 1287
    SleipnirmacOSTabs = 1288
    SleipnirmacOSTabGroups = 1289
    SleipnirAndroidFormHistory = 1290
    SleipnirAndroidLoginData = 1291
    SleipnirAndroidCookies = 1292
    SleipniriOSHistory = 1293
    SleipniriOSBookmarks = 1294
    SleipniriOSBookmarkLabels = 1295
    SleipniriOSTabs = 1296
    SleipniriOSTabGroups = 1297
    SleipnirAndroidHistory = 1298
    SleipnirAndroidFavicon = 1299
    SleipnirAndroidBookmarks = 1300
    SleipnirAndroidSearch = 1301
    SleipnirAndroidThumbnails = 1302
    SleipnirAppleWebKitDiskCache = 1303
    ''' <summary>
    ''' 1304 is the last code of the second Sleipnir block, and 1305 to 1319 are free.
    ''' </summary>
    SleipnirAndroidClosedTabs = 1304

    ''' <summary>
    ''' TitanBrowser uses 1320–1350. Its DrameVelV4 members run from 9513 (8192 + 1321) to 9538 (8192 +
    ''' 1346).
    ''' </summary>
    TitanBrowserArchivedHistory = 1320
    TitanBrowserCookies = 1321
    TitanBrowserDownloads = 1322
    TitanBrowserHistory = 1323
    TitanBrowserHistoryIndex = 1324
    ''' <summary>
    ''' 1325 maps to 9517, DrameVelV4TitanBrowserLoginData.
    ''' </summary>
    TitanBrowserLoginData = 1325
    TitanBrowserTopSites = 1326
    ''' <summary>
    ''' V2Cache (1327) and WebData (1328) map to 9519 and 9520.
    ''' </summary>
    TitanBrowserV2Cache = 1327
    TitanBrowserWebData = 1328
    ''' <summary>
    ''' KeywordSearchTerms (1329) and Shortcuts (1330) map to 9521 and 9522.
    ''' </summary>
    TitanBrowserKeywordSearchTerms = 1329
    TitanBrowserShortcuts = 1330
    TitanBrowserSearchKeywords = 1331
    TitanBrowserAutofillProfile = 1332
    TitanBrowserCreditCard = 1333
    TitanBrowserFavicons = 1334
    TitanBrowserSession = 1335
    TitanBrowserTabs = 1336
    TitanBrowserServerCreditCard = 1337
    TitanBrowserServerAddress = 1338
    TitanBrowserBookmarks = 1339
    TitanBrowserHistoryProviderCache = 1340
    TitanBrowserNetworkActionPredictor = 1341
    TitanBrowserResourcePrefetchPredictor = 1342
    TitanBrowserLoggedInPredictor = 1343
    TitanBrowserSegmentUsage = 1344
    ''' <summary>
    ''' 1345 maps to 9537, DrameVelV4TitanBrowserSimpleCache.
    ''' </summary>
    TitanBrowserSimpleCache = 1345
    TitanBrowserQuotaManager = 1346
    TitanBrowserPreferences = 1347
    TitanBrowserLocalStorageRaw = 1348
    TitanBrowserSessionStorageRaw = 1349
    ''' <summary>
    ''' 1350 is the last TitanBrowser code, and 1351 to 1359 are free.
    ''' </summary>
    TitanBrowserIndexedDBRaw = 1350

    ''' <summary>
    ''' Vivaldi fills 1360–1399 and continues at 3760–3766. Cookies takes offset 0 here (1360),
    ''' while GoogleChromeCookies takes offset 1 (401).
    ''' </summary>
    VivaldiCookies = 1360
    ''' <summary>
    ''' 8192 + 1361 = 9553 is DrameVelV4VivaldiDownloads.
    ''' </summary>
    VivaldiDownloads = 1361
    VivaldiHistory = 1362
    ''' <summary>
    ''' 1363 maps to 9555, DrameVelV4VivaldiLoginData.
    ''' </summary>
    VivaldiLoginData = 1363
    VivaldiTopSites = 1364
    ''' <summary>
    ''' 1365 maps to 9557. With Cookies at offset 0 and no ArchivedHistory, V2Cache is offset 5
    ''' here.
    ''' </summary>
    VivaldiV2Cache = 1365
    VivaldiWebData = 1366
    ''' <summary>
    ''' KeywordSearchTerms (1367) and Shortcuts (1368) map to 9559 and 9560.
    ''' </summary>
    VivaldiKeywordSearchTerms = 1367
    VivaldiShortcuts = 1368
    VivaldiSearchKeywords = 1369
    VivaldiAutofillProfile = 1370
    VivaldiCreditCard = 1371
    VivaldiFavicons = 1372
    VivaldiSession = 1373
    VivaldiTabs = 1374
    VivaldiServerCreditCard = 1375
    VivaldiServerAddress = 1376
    VivaldiBookmarks = 1377
    VivaldiHistoryProviderCache = 1378
    VivaldiSegmentUsage = 1379
    ''' <summary>
    ''' 1380 maps to 9572, DrameVelV4VivaldiSimpleCache.
    ''' </summary>
    VivaldiSimpleCache = 1380
    VivaldiNotes = 1381
    VivaldiNetworkActionPredictor = 1382
    VivaldiResourcePrefetchPredictor = 1383
    ''' <summary>
    ''' LoginStats (1384) and AndroidOfflinePages (1385) map to 9576 and 9577.
    ''' </summary>
    VivaldiLoginStats = 1384
    VivaldiAndroidOfflinePages = 1385
    VivaldiLeakedCredentials = 1386
    VivaldiCompromisedCredentials = 1387
    ''' <summary>
    ''' 1388 maps to 9580, DrameVelV4VivaldiQuotaManager. The MediaHistory pair, 1390 and 1391, maps
    ''' to 9582 and 9583.
    ''' </summary>
    VivaldiQuotaManager = 1388
    VivaldiDownloadsInProgressRaw = 1389
    VivaldiMediaHistoryPlaybackSession = 1390
    VivaldiMediaHistoryPlayback = 1391
    VivaldiAndroidTab = 1392
    VivaldiDownloadMetadata = 1393
    VivaldiPreferences = 1394
    VivaldiInsecureCredentials = 1395
    ''' <summary>
    ''' 1396 maps to 9588, DrameVelV4VivaldiAppleWebKitCache.
    ''' </summary>
    VivaldiAppleWebKitCache = 1396
    VivaldiPlatformNotificationsRaw = 1397
    VivaldiAppleWebKitCookiesBinary = 1398
    ''' <summary>
    ''' 1399 fills the 1360–1399 block, so AppleWebKitDiskCache opens the continuation at 3760.
    ''' </summary>
    VivaldiiOSSession = 1399
    ''' <summary>
    ''' 3760 opens the Vivaldi continuation block. Its values are shared with the ContVivaldi names.
    ''' </summary>
    VivaldiAppleWebKitDiskCache = 3760
    VivaldiDipsBounceTracking = 3761
    VivaldiDipsPopupTracking = 3762
    VivaldiUrlKeyedMetrics = 3763
    VivaldiLocalStorageRaw = 3764
    VivaldiSessionStorageRaw = 3765
    ''' <summary>
    ''' 3766 is the last Vivaldi code, and 3767 to 3799 are free.
    ''' </summary>
    VivaldiIndexedDBRaw = 3766

    ''' <summary>
    ''' Yandex fills 1400–1439 and continues at 3160–3169, shared with the ContYandex names.
    ''' DrameVelV4YandexYaPassmanData is 8192 + 1430 = 9622.
    ''' </summary>
    YandexArchivedHistory = 1400
    ''' <summary>
    ''' 8192 + 1401 = 9593 is DrameVelV4YandexCookies.
    ''' </summary>
    YandexCookies = 1401
    YandexDownloads = 1402
    YandexHistory = 1403
    YandexHistoryIndex = 1404
    ''' <summary>
    ''' 1405 maps to 9597, DrameVelV4YandexLoginData.
    ''' </summary>
    YandexLoginData = 1405
    YandexTopSites = 1406
    ''' <summary>
    ''' V2Cache (1407) and WebData (1408) map to 9599 and 9600.
    ''' </summary>
    YandexV2Cache = 1407
    YandexWebData = 1408
    ''' <summary>
    ''' KeywordSearchTerms (1409) and Shortcuts (1410) map to 9601 and 9602.
    ''' </summary>
    YandexKeywordSearchTerms = 1409
    YandexShortcuts = 1410
    YandexSearchKeywords = 1411
    YandexAutofillProfile = 1412
    YandexCreditCard = 1413
    YandexFavicons = 1414
    YandexSession = 1415
    YandexTabs = 1416
    YandexServerCreditCard = 1417
    YandexServerAddress = 1418
    YandexBookmarks = 1419
    YandexHistoryProviderCache = 1420
    YandexNetworkActionPredictor = 1421
    YandexResourcePrefetchPredictor = 1422
    YandexLoggedInPredictor = 1423
    YandexSegmentUsage = 1424
    ''' <summary>
    ''' SimpleCache (1425) and LoginStats (1426) map to 9617 and 9618.
    ''' </summary>
    YandexSimpleCache = 1425
    YandexLoginStats = 1426
    ''' <summary>
    ''' AutofillData (1427) and YaCreditCard (1428) map to 9619 and 9620. No other family declares
    ''' either suffix.
    ''' </summary>
    YandexAutofillData = 1427
    YandexYaCreditCard = 1428
    ''' <summary>
    ''' 1429 maps to 9621. In the V4 list it is declared after YaPassmanData (9622), which does not
    ''' change either value.
    ''' </summary>
    YandexAndroidOfflinePages = 1429
    YandexYaPassmanData = 1430
    ''' <summary>
    ''' 1431 maps to 9623, DrameVelV4YandexQuotaManager.
    ''' </summary>
    YandexQuotaManager = 1431
    YandexDownloadsInProgressRaw = 1432
    YandexAndroidCacheBookmarkCache = 1433
    YandexAndroidCacheSearchTerms = 1434
    YandexMediaHistoryPlaybackSession = 1435
    YandexMediaHistoryPlayback = 1436
    YandexPreferences = 1437
    ''' <summary>
    ''' 1438 maps to 9630, DrameVelV4YandexAppleWebKitCache.
    ''' </summary>
    YandexAppleWebKitCache = 1438
    ''' <summary>
    ''' 8192 + 1439 = 9631 is not declared. This last code of the block has no V4 form.
    ''' </summary>
    YandexAppleWebKitCookiesBinary = 1439
    ''' <summary>
    ''' 3160 opens the Yandex continuation block, 3160–3199.
    ''' </summary>
    YandexYaPassmanDataLeakedCredentials = 3160
    ''' <summary>
    ''' 3161 has no V4 form, because 11353 is not declared. Only the YaPassmanData code in the main
    ''' block (1430) maps into the V4 range.
    ''' </summary>
    YandexYaPassmanDataInsecureCredentials = 3161
    YandexAppleWebKitDiskCache = 3162
    YandexPlatformNotificationsRaw = 3163
    YandexDipsBounceTracking = 3164
    YandexDipsPopupTracking = 3165
    YandexUrlKeyedMetrics = 3166
    YandexLocalStorageRaw = 3167
    YandexSessionStorageRaw = 3168
    ''' <summary>
    ''' 3169 is the last Yandex code, and 3170 to 3199 are free.
    ''' </summary>
    YandexIndexedDBRaw = 3169

    ''' <summary>
    ''' ESEDatabaseBased uses 1440–1448. HstsEntry (1448) has no DrameVelV4 member, because 8192 + 1448
    ''' = 9640 is not declared.
    ''' </summary>
    ESEDatabaseBased = 1440
    ''' <summary>
    ''' 8192 + 1441 = 9633 is DrameVelV4ESEDatabaseBasedAppCache. The codes 1440 to 1447 map one for
    ''' one to 9632–9639.
    ''' </summary>
    ESEDatabaseBasedAppCache = 1441
    ESEDatabaseBasedAppCacheEntry = 1442
    ESEDatabaseBasedContainer = 1443
    ESEDatabaseBasedDependencyEntry = 1444
    ESEDatabaseBasedLeakFiles = 1445
    ESEDatabaseBasedPartitions = 1446
    ''' <summary>
    ''' CookieEntry is offset 7 here (1447) but offset 16 in MicrosoftEdge (1496). The shared order
    ''' stops after Partitions at offset 6.
    ''' </summary>
    ESEDatabaseBasedCookieEntry = 1447
    ESEDatabaseBasedHstsEntry = 1448

    ''' <summary>
    ''' The MicrosoftEdge family uses 1480–1497, separate from MicrosoftEdgeChromium at 2280.
    ''' TabSession (1489) and HstsEntry (1497) have no DrameVelV4 members: 9681 and 9689 are not
    ''' declared.
    ''' </summary>
    MicrosoftEdge = 1480
    ''' <summary>
    ''' 1481 maps to 9673. The codes 1480 to 1488 map one for one to 9672–9680.
    ''' </summary>
    MicrosoftEdgeAppCache = 1481
    MicrosoftEdgeAppCacheEntry = 1482
    MicrosoftEdgeContainer = 1483
    MicrosoftEdgeDependencyEntry = 1484
    MicrosoftEdgeLeakFiles = 1485
    MicrosoftEdgePartitions = 1486
    ''' <summary>
    ''' 1487 maps to 9679, DrameVelV4MicrosoftEdgeReadingList. ReadingList and Favorite (1488)
    ''' follow the shared engine members at offsets 7 and 8.
    ''' </summary>
    MicrosoftEdgeReadingList = 1487
    MicrosoftEdgeFavorite = 1488
    MicrosoftEdgeTabSession = 1489
    ''' <summary>
    ''' 1490 maps to 9682. The codes from TypedUrls (1490) to CookieEntry (1496) map to 9682–9688,
    ''' skipping TabSession's 9681.
    ''' </summary>
    MicrosoftEdgeTypedUrls = 1490
    MicrosoftEdgeRecoveryStore = 1491
    MicrosoftEdgeTravelLog = 1492
    ''' <summary>
    ''' 1493 maps to 9685, DrameVelV4MicrosoftEdgeTopSites.
    ''' </summary>
    MicrosoftEdgeTopSites = 1493
    MicrosoftEdgeSweptTabs = 1494
    MicrosoftEdgeUriToAppIdMapping = 1495
    ''' <summary>
    ''' 1496 maps to 9688, the highest MicrosoftEdge V4 value.
    ''' </summary>
    MicrosoftEdgeCookieEntry = 1496
    MicrosoftEdgeHstsEntry = 1497

    ''' <summary>
    ''' The block 1520–1559 holds only these two codes.
    ''' </summary>
    WindowsNtUser = 1520
    ''' <summary>
    ''' Neither Windows code has a V4 form, because 9712 and 9713 are not declared.
    ''' </summary>
    WindowsUsrClass = 1521

    ''' <summary>
    ''' Browser360Security uses 1560–1598. Its V3 members open their own block at 1600 instead of
    ''' taking the free code 1599.
    ''' </summary>
    Browser360SecurityArchivedHistory = 1560
    ''' <summary>
    ''' 8192 + 1561 = 9753 is DrameVelV4Browser360SecurityCookies.
    ''' </summary>
    Browser360SecurityCookies = 1561
    ''' <summary>
    ''' This family has no CrossDomain, so Downloads is offset 2 here (1562, mapping to 9754) but
    ''' offset 3 in Browser360 (1163) and Browser360Speed (1643).
    ''' </summary>
    Browser360SecurityDownloads = 1562
    Browser360SecurityHistory = 1563
    Browser360SecurityHistoryIndex = 1564
    ''' <summary>
    ''' 1565 maps to 9757, DrameVelV4Browser360SecurityLoginData.
    ''' </summary>
    Browser360SecurityLoginData = 1565
    Browser360SecurityTopSites = 1566
    Browser360SecurityV1Cache = 1567
    ''' <summary>
    ''' V2Cache (1568) and WebData (1569) map to 9760 and 9761.
    ''' </summary>
    Browser360SecurityV2Cache = 1568
    Browser360SecurityWebData = 1569
    ''' <summary>
    ''' KeywordSearchTerms (1570) and Shortcuts (1571) map to 9762 and 9763.
    ''' </summary>
    Browser360SecurityKeywordSearchTerms = 1570
    Browser360SecurityShortcuts = 1571
    Browser360SecuritySearchKeywords = 1572
    Browser360SecurityAutofillProfile = 1573
    Browser360SecurityCreditCard = 1574
    Browser360SecurityFavicons = 1575
    Browser360SecuritySession = 1576
    Browser360SecurityTabs = 1577
    Browser360SecurityServerCreditCard = 1578
    Browser360SecurityServerAddress = 1579
    Browser360SecurityBookmarks = 1580
    Browser360SecurityHistoryProviderCache = 1581
    Browser360SecurityNetworkActionPredictor = 1582
    Browser360SecurityResourcePrefetchPredictor = 1583
    Browser360SecurityLoggedInPredictor = 1584
    ''' <summary>
    ''' UnclosedPages at offset 25 sits between LoggedInPredictor and SegmentUsage. It has no V4
    ''' form, because 9777 is not declared.
    ''' </summary>
    Browser360SecurityUnclosedPages = 1585
    Browser360SecuritySegmentUsage = 1586
    ''' <summary>
    ''' 1587 maps to 9779, DrameVelV4Browser360SecuritySimpleCache.
    ''' </summary>
    Browser360SecuritySimpleCache = 1587
    Browser360SecurityV9Bookmarks = 1588
    ''' <summary>
    ''' LoginStats (1589) and QuotaManager (1590) map to 9781 and 9782. V9Bookmarks (1588) would
    ''' give 9780, which is not declared.
    ''' </summary>
    Browser360SecurityLoginStats = 1589
    Browser360SecurityQuotaManager = 1590
    Browser360SecurityDownloadsInProgressRaw = 1591
    Browser360SecurityPreferences = 1592
    ''' <summary>
    ''' 1593 maps to 9785 and MediaHistoryPlayback (1594) maps to 9786.
    ''' </summary>
    Browser360SecurityMediaHistoryPlaybackSession = 1593
    Browser360SecurityMediaHistoryPlayback = 1594
    Browser360SecurityPlatformNotificationsRaw = 1595
    Browser360SecurityLocalStorageRaw = 1596
    Browser360SecuritySessionStorageRaw = 1597
    Browser360SecurityIndexedDBRaw = 1598
    ' V3 
    Browser360SecurityV3History = 1600
    ''' <summary>
    ''' This member and Browser360SecurityV3History (1600) are the only members in the 1600–1639
    ''' block.
    ''' </summary>
    Browser360SecurityV3Downloads = 1601

    ''' <summary>
    ''' Browser360Speed uses every code from 1640 to 1679, the last holding IndexedDBRaw. No code is
    ''' free in this block, and no continuation block is declared for it.
    ''' </summary>
    Browser360SpeedArchivedHistory = 1640
    ''' <summary>
    ''' 8192 + 1641 = 9833 is DrameVelV4Browser360SpeedCookies.
    ''' </summary>
    Browser360SpeedCookies = 1641
    ''' <summary>
    ''' 8192 + 1642 = 9834 is not declared. As in Browser360, CrossDomain is why Downloads (1643)
    ''' maps to 9835.
    ''' </summary>
    Browser360SpeedCrossDomain = 1642
    Browser360SpeedDownloads = 1643
    ''' <summary>
    ''' 1644 maps to 9836. 1644 − 480 = 1164, Browser360History.
    ''' </summary>
    Browser360SpeedHistory = 1644
    Browser360SpeedHistoryIndex = 1645
    ''' <summary>
    ''' 1646 maps to 9838, DrameVelV4Browser360SpeedLoginData.
    ''' </summary>
    Browser360SpeedLoginData = 1646
    Browser360SpeedTopSites = 1647
    Browser360SpeedV1Cache = 1648
    ''' <summary>
    ''' V2Cache (1649) and WebData (1650) map to 9841 and 9842.
    ''' </summary>
    Browser360SpeedV2Cache = 1649
    Browser360SpeedWebData = 1650
    ''' <summary>
    ''' KeywordSearchTerms (1651) and Shortcuts (1652) map to 9843 and 9844.
    ''' </summary>
    Browser360SpeedKeywordSearchTerms = 1651
    Browser360SpeedShortcuts = 1652
    Browser360SpeedSearchKeywords = 1653
    Browser360SpeedAutofillProfile = 1654
    Browser360SpeedCreditCard = 1655
    Browser360SpeedFavicons = 1656
    Browser360SpeedSession = 1657
    Browser360SpeedTabs = 1658
    Browser360SpeedServerCreditCard = 1659
    Browser360SpeedServerAddress = 1660
    Browser360SpeedBookmarks = 1661
    Browser360SpeedHistoryProviderCache = 1662
    Browser360SpeedNetworkActionPredictor = 1663
    Browser360SpeedResourcePrefetchPredictor = 1664
    Browser360SpeedLoggedInPredictor = 1665
    Browser360SpeedSegmentUsage = 1666
    ''' <summary>
    ''' 1667 maps to 9859, DrameVelV4Browser360SpeedSimpleCache.
    ''' </summary>
    Browser360SpeedSimpleCache = 1667
    Browser360SpeedLastUrls = 1668
    ''' <summary>
    ''' LoginStats (1669) maps to 9861. At offset 29 it is the first Speed code that does not equal
    ''' the Browser360 code + 480, because 1189 is QuotaManager.
    ''' </summary>
    Browser360SpeedLoginStats = 1669
    ''' <summary>
    ''' 1670 maps to 9862, DrameVelV4Browser360SpeedQuotaManager.
    ''' </summary>
    Browser360SpeedQuotaManager = 1670
    Browser360SpeedDownloadsInProgressRaw = 1671
    Browser360SpeedPreferences = 1672
    Browser360SpeedCompromisedCredentials = 1673
    ''' <summary>
    ''' 1674 maps to 9866 and MediaHistoryPlayback (1675) maps to 9867.
    ''' </summary>
    Browser360SpeedMediaHistoryPlaybackSession = 1674
    Browser360SpeedMediaHistoryPlayback = 1675
    Browser360SpeedPlatformNotificationsRaw = 1676
    Browser360SpeedLocalStorageRaw = 1677
    Browser360SpeedSessionStorageRaw = 1678
    Browser360SpeedIndexedDBRaw = 1679

    ''' <summary>
    ''' AppleWebKitBased uses 1680–1684. Only Cache has an DrameVelV4 member, 9873 (8192 + 1681).
    ''' </summary>
    AppleWebKitBasedWebpageIcons = 1680
    AppleWebKitBasedCache = 1681
    ''' <summary>
    ''' 8192 + 1682 = 9874 is not declared. Of the five AppleWebKitBased codes, only Cache (1681)
    ''' has a V4 form.
    ''' </summary>
    AppleWebKitBasedCookiesBinary = 1682
    AppleWebKitBasedHistoryBinaryPlist = 1683
    ''' <summary>
    ''' 1684 is the last AppleWebKitBased code. 1685 to 1719 are free, and 1720 opens UCBrowser.
    ''' </summary>
    AppleWebKitBasedDiskCache = 1684

    ''' <summary>
    ''' UCBrowser fills 1720–1759 and continues at 4000–4013, shared with the ContUCBrowser names.
    ''' </summary>
    UCBrowserCookies = 1720
    ''' <summary>
    ''' 8192 + 1721 = 9913 is DrameVelV4UCBrowserDownloads. Cookies (1720) maps to 9912.
    ''' </summary>
    UCBrowserDownloads = 1721
    UCBrowserHistory = 1722
    ''' <summary>
    ''' 1723 maps to 9915, DrameVelV4UCBrowserLoginData.
    ''' </summary>
    UCBrowserLoginData = 1723
    UCBrowserTopSites = 1724
    ''' <summary>
    ''' V2Cache (1725) and WebData (1726) map to 9917 and 9918.
    ''' </summary>
    UCBrowserV2Cache = 1725
    UCBrowserWebData = 1726
    ''' <summary>
    ''' KeywordSearchTerms (1727) and Shortcuts (1728) map to 9919 and 9920.
    ''' </summary>
    UCBrowserKeywordSearchTerms = 1727
    UCBrowserShortcuts = 1728
    UCBrowserSearchKeywords = 1729
    UCBrowserAutofillProfile = 1730
    UCBrowserCreditCard = 1731
    UCBrowserFavicons = 1732
    UCBrowserSession = 1733
    UCBrowserTabs = 1734
    UCBrowserServerCreditCard = 1735
    UCBrowserServerAddress = 1736
    UCBrowserBookmarks = 1737
    UCBrowserHistoryProviderCache = 1738
    UCBrowserOmnibox = 1739
    UCBrowserSegmentUsage = 1740
    ''' <summary>
    ''' SimpleCache (1741) and LoginStats (1742) map to 9933 and 9934.
    ''' </summary>
    UCBrowserSimpleCache = 1741
    UCBrowserLoginStats = 1742
    UCBrowserAppleWebKitCookiesBinary = 1743
    ''' <summary>
    ''' 1744 maps to 9936, DrameVelV4UCBrowserQuotaManager.
    ''' </summary>
    UCBrowserQuotaManager = 1744
    UCBrowserDownloadMetadata = 1745
    UCBrowserPreferences = 1746
    ''' <summary>
    ''' 1747 maps to 9939, DrameVelV4UCBrowserAppleWebKitCache.
    ''' </summary>
    UCBrowserAppleWebKitCache = 1747
    UCBrowseriOSSegmentUsage = 1748
    UCBrowserAndroidPLoginData = 1749
    UCBrowserAndroidPLoginStats = 1750
    UCBrowserAndroidBookmark = 1751
    UCBrowserAndroidDownloadTask = 1752
    UCBrowserAndroidMyVideoHistory = 1753
    UCBrowserAndroidHistory = 1754
    UCBrowserAndroidMostRecentVistedHistory = 1755
    UCBrowseriOSBrowseHistory = 1756
    UCBrowseriOSBookmarks = 1757
    UCBrowserAndroidSearchData = 1758
    ''' <summary>
    ''' 1759 fills the 1720–1759 block.
    ''' </summary>
    UCBrowserPlatformNotificationsRaw = 1759
    ''' <summary>
    ''' 4000 opens the UCBrowser continuation block, 4000–4039.
    ''' </summary>
    UCBrowserLocalStorageRaw = 4000
    UCBrowserSessionStorageRaw = 4001
    UCBrowserIndexedDBRaw = 4002
    UCBrowseriOSQuarkHistory = 4003
    UCBrowseriOSQuarkSavedAccount = 4004
    UCBrowseriOSQuarkSearchHistory = 4005
    UCBrowseriOSQuarkBookmark = 4006
    UCBrowseriOSQuarkVideoPlayHistory = 4007
    ''' <summary>
    ''' The main UCBrowser block has no NetworkActionPredictor, so this family's one is in the
    ''' continuation at 4008. 8192 + 4008 = 12200 is not declared.
    ''' </summary>
    UCBrowserNetworkActionPredictor = 4008
    UCBrowserResourcePrefetchPredictor = 4009
    UCBrowserDownloadsInProgressRaw = 4010
    UCBrowserDipsBounceTracking = 4011
    UCBrowserDipsPopupTracking = 4012
    ''' <summary>
    ''' 4013 is the last UCBrowser code, and 4014 to 4039 are free.
    ''' </summary>
    UCBrowserUrlKeyedMetrics = 4013

    ''' <summary>
    ''' OperaNeon uses 1760–1789. Its DrameVelV4 members run from 9952 (8192 + 1760) to 9977 (8192 +
    ''' 1785).
    ''' </summary>
    OperaNeonCookies = 1760
    ''' <summary>
    ''' 8192 + 1761 = 9953 is DrameVelV4OperaNeonDownloads.
    ''' </summary>
    OperaNeonDownloads = 1761
    OperaNeonHistory = 1762
    OperaNeonLoginData = 1763
    ''' <summary>
    ''' With no TopSites before it, V2Cache is offset 4 (1764, mapping to 9956). OperaGX (2324) and
    ''' OperaCrypto (3524) match these offsets 0–7.
    ''' </summary>
    OperaNeonV2Cache = 1764
    OperaNeonWebData = 1765
    ''' <summary>
    ''' KeywordSearchTerms (1766) and Shortcuts (1767) map to 9958 and 9959.
    ''' </summary>
    OperaNeonKeywordSearchTerms = 1766
    OperaNeonShortcuts = 1767
    OperaNeonSearchKeywords = 1768
    OperaNeonAutofillProfile = 1769
    OperaNeonCreditCard = 1770
    OperaNeonFavicons = 1771
    OperaNeonSession = 1772
    OperaNeonTabs = 1773
    OperaNeonServerCreditCard = 1774
    OperaNeonServerAddress = 1775
    OperaNeonHistoryProviderCache = 1776
    OperaNeonNetworkActionPredictor = 1777
    OperaNeonResourcePrefetchPredictor = 1778
    OperaNeonSegmentUsage = 1779
    ''' <summary>
    ''' 1780 maps to 9972, DrameVelV4OperaNeonSimpleCache.
    ''' </summary>
    OperaNeonSimpleCache = 1780
    OperaNeonTopSites = 1781
    OperaNeonPageIcons = 1782
    OperaNeonGallery = 1783
    ''' <summary>
    ''' 1784 maps to 9976, DrameVelV4OperaNeonLoginStats.
    ''' </summary>
    OperaNeonLoginStats = 1784
    OperaNeonQuotaManager = 1785
    OperaNeonPreferences = 1786
    OperaNeonLocalStorageRaw = 1787
    OperaNeonSessionStorageRaw = 1788
    ''' <summary>
    ''' 1789 is the last OperaNeon code, and 1790 to 1799 are free.
    ''' </summary>
    OperaNeonIndexedDBRaw = 1789

    ''' <summary>
    ''' Brave fills 1800–1839 and continues at 3080–3097, shared with the ContBrave names. Cookies
    ''' takes offset 0 (1800).
    ''' </summary>
    BraveCookies = 1800
    ''' <summary>
    ''' 8192 + 1801 = 9993 is DrameVelV4BraveDownloads.
    ''' </summary>
    BraveDownloads = 1801
    BraveHistory = 1802
    ''' <summary>
    ''' 1803 maps to 9995, DrameVelV4BraveLoginData.
    ''' </summary>
    BraveLoginData = 1803
    BraveTopSites = 1804
    ''' <summary>
    ''' V2Cache (1805) and WebData (1806) map to 9997 and 9998.
    ''' </summary>
    BraveV2Cache = 1805
    BraveWebData = 1806
    ''' <summary>
    ''' KeywordSearchTerms (1807) maps to 9999 and Shortcuts (1808) maps to 10000.
    ''' </summary>
    BraveKeywordSearchTerms = 1807
    BraveShortcuts = 1808
    BraveSearchKeywords = 1809
    BraveAutofillProfile = 1810
    BraveCreditCard = 1811
    BraveFavicons = 1812
    BraveServerCreditCard = 1813
    BraveServerAddress = 1814
    BraveBookmarks = 1815
    BraveNetworkActionPredictor = 1816
    BraveResourcePrefetchPredictor = 1817
    BraveSegmentUsage = 1818
    ''' <summary>
    ''' SimpleCache (1819) and LoginStats (1820) map to 10011 and 10012.
    ''' </summary>
    BraveSimpleCache = 1819
    BraveLoginStats = 1820
    ''' <summary>
    ''' Session and Tabs come after LoginStats here, at offsets 21 and 22. DissenterBrowser (3501,
    ''' 3502) and MicrosoftEdgeChromium (2301, 2302) use the same offsets, and all three families
    ''' match for offsets 0–23.
    ''' </summary>
    BraveSession = 1821
    BraveTabs = 1822
    BraveHistoryProviderCache = 1823
    BraveAppleWebKitCookiesBinary = 1824
    ''' <summary>
    ''' Rewards (1825) maps to 10017. No other family declares a Rewards member in its main block.
    ''' </summary>
    BraveRewards = 1825
    BraveAndroidOfflinePages = 1826
    ''' <summary>
    ''' 1827 maps to 10019. AndroidOfflinePages (1826) maps to 10018.
    ''' </summary>
    BraveQuotaManager = 1827
    BraveCompromisedCredentials = 1828
    BraveDownloadsInProgressRaw = 1829
    BraveMediaHistoryPlaybackSession = 1830
    BraveMediaHistoryPlayback = 1831
    BraveAndroidTab = 1832
    BraveDownloadMetadata = 1833
    BravePreferences = 1834
    ''' <summary>
    ''' 1835 maps to 10027, DrameVelV4BraveAppleWebKitCache.
    ''' </summary>
    BraveAppleWebKitCache = 1835
    BraveInsecureCredentials = 1836
    ''' <summary>
    ''' 1837 maps to 10029, the highest Brave V4 value.
    ''' </summary>
    BraveiOSHistory = 1837
    BraveiOSBookmarks = 1838
    ''' <summary>
    ''' 1839 fills the 1800–1839 block.
    ''' </summary>
    BraveiOSTabs = 1839
    ''' <summary>
    ''' 3080 opens the Brave continuation block, 3080–3119.
    ''' </summary>
    BraveiOSPlaylistItems = 3080
    BraveiOSRecentSearch = 3081
    BraveiOSRewards = 3082
    BraveAppleWebKitDiskCache = 3083
    BraveiOSPlaylistFolder = 3084
    BraveiOSRecentlyClosed = 3085
    BravePlatformNotificationsRaw = 3086
    BraveiOSBlockedResource = 3087
    BraveiOSBraveVPNAlert = 3088
    BraveiOSSessionWindow = 3089
    BraveiOSSessionTabGroup = 3090
    BraveiOSSessionTab = 3091
    BraveUrlKeyedMetrics = 3092
    BraveDipsBounceTracking = 3093
    BraveDipsPopupTracking = 3094
    BraveLocalStorageRaw = 3095
    BraveSessionStorageRaw = 3096
    ''' <summary>
    ''' 3097 is the last Brave code, and 3098 to 3119 are free.
    ''' </summary>
    BraveIndexedDBRaw = 3097

    ''' <summary>
    ''' AndroidBrowserBased (1840–1852) is a different family from AndroidBrowser (40–59).
    ''' Bookmarks, for example, is 1840 here but 40 there.
    ''' </summary>
    AndroidBrowserBasedBookmarks = 1840
    AndroidBrowserBasedFormHistory = 1841
    AndroidBrowserBasedHistory = 1842
    AndroidBrowserBasedLoginData = 1843
    AndroidBrowserBasedSearchHistory = 1844
    AndroidBrowserBasedFavicons = 1845
    AndroidBrowserBasedThumbnails = 1846
    AndroidBrowserBasedTouchIcons = 1847
    ''' <summary>
    ''' None of the AndroidBrowserBased codes has a V4 member, because 10032–10044 are not declared.
    ''' </summary>
    AndroidBrowserBasedCookies = 1848
    AndroidBrowserBasedAutofill = 1849
    AndroidBrowserBasedSnapshots = 1850
    AndroidBrowserBasedMostVisited = 1851
    ''' <summary>
    ''' 1852 is the last AndroidBrowserBased code, and 1853 to 1879 are free.
    ''' </summary>
    AndroidBrowserBasedDownloadManagement = 1852

    ''' <summary>
    ''' IceCat uses 1880–1914. Its DrameVelV4 members run from 10072 (8192 + 1880) to 10101 (8192 +
    ''' 1909).
    ''' </summary>
    IceCatCookies = 1880
    ''' <summary>
    ''' Offsets 0–16 match MozillaBased, so 1881 − 1200 = 681 is MozillaBasedDownloads. 1881 maps to
    ''' 10073.
    ''' </summary>
    IceCatDownloads = 1881
    ''' <summary>
    ''' 8192 + 1882 = 10074 is not declared, so SignOns has no V4 member in this family, unlike the
    ''' MozillaBased and MozillaFirefox SignOns.
    ''' </summary>
    IceCatSignOns = 1882
    IceCatV1Cache = 1883
    IceCatV1FormHistory = 1884
    IceCatV1History = 1885
    ''' <summary>
    ''' V3FormHistory (1886) and V3History (1887) map to 10078 and 10079.
    ''' </summary>
    IceCatV3FormHistory = 1886
    IceCatV3History = 1887
    ''' <summary>
    ''' 1888 maps to 10080, DrameVelV4IceCatV2Cache.
    ''' </summary>
    IceCatV2Cache = 1888
    IceCatLogins = 1889
    IceCatHosts = 1890
    IceCatInputHistory = 1891
    IceCatFavicons = 1892
    IceCatReadingList = 1893
    ''' <summary>
    ''' 1894 maps to 10086, DrameVelV4IceCatBookmarks.
    ''' </summary>
    IceCatBookmarks = 1894
    IceCatBookmarksJson = 1895
    IceCatPermissions = 1896
    ''' <summary>
    ''' PermissionsHosts (1897) and V42PermissionsPerms (1898) map to 10089 and 10090.
    ''' </summary>
    IceCatPermissionsHosts = 1897
    IceCatV42PermissionsPerms = 1898
    IceCatSession = 1899
    IceCatSearchEngine = 1900
    IceCatContainers = 1901
    IceCatPreferences = 1902
    ''' <summary>
    ''' AndroidHistory (1903) maps to 10095. AndroidSearchHistory (1905) and AndroidBookmarks (1907)
    ''' map to 10097 and 10099.
    ''' </summary>
    IceCatAndroidHistory = 1903
    IceCatAndroidFavicons = 1904
    IceCatAndroidSearchHistory = 1905
    IceCatAndroidThumbnails = 1906
    IceCatAndroidBookmarks = 1907
    IceCatAndroidV37Downloads = 1908
    IceCatAndroidV41BrowserDbTabs = 1909
    IceCatAndroidV55RemoteDevices = 1910
    IceCatAndroidV47UrlAnnotations = 1911
    IceCatContentPrefs = 1912
    IceCatOrigins = 1913
    ''' <summary>
    ''' 1914 is the last IceCat code, and 1915 to 1919 are free.
    ''' </summary>
    IceCatOriginStorage = 1914

    ''' <summary>
    ''' Waterfox fills 1920–1959 and continues at 4200–4208, the highest base codes, shared with the
    ''' ContWaterfox names. DrameVelV4WaterfoxMobileLoginsM is 8192 + 4207 = 12399, the highest DrameVelV4
    ''' value declared.
    ''' </summary>
    WaterfoxCookies = 1920
    ''' <summary>
    ''' 8192 + 1921 = 10113 is DrameVelV4WaterfoxDownloads.
    ''' </summary>
    WaterfoxDownloads = 1921
    ''' <summary>
    ''' 1922 maps to 10114, DrameVelV4WaterfoxSignOns, which is declared last in its V4 group.
    ''' </summary>
    WaterfoxSignOns = 1922
    WaterfoxV1Cache = 1923
    ''' <summary>
    ''' FormHistory (1924) and History (1925) map to 10116 and 10117.
    ''' </summary>
    WaterfoxFormHistory = 1924
    WaterfoxHistory = 1925
    ''' <summary>
    ''' 1926 maps to 10118, DrameVelV4WaterfoxV2Cache.
    ''' </summary>
    WaterfoxV2Cache = 1926
    WaterfoxLogins = 1927
    WaterfoxHosts = 1928
    WaterfoxInputHistory = 1929
    WaterfoxFavicons = 1930
    WaterfoxReadingList = 1931
    ''' <summary>
    ''' 1932 maps to 10124, DrameVelV4WaterfoxBookmarks.
    ''' </summary>
    WaterfoxBookmarks = 1932
    WaterfoxBookmarksJson = 1933
    WaterfoxPermissions = 1934
    ''' <summary>
    ''' PermissionsHosts (1935) and V42PermissionsPerms (1936) map to 10127 and 10128.
    ''' </summary>
    WaterfoxPermissionsHosts = 1935
    WaterfoxV42PermissionsPerms = 1936
    WaterfoxSession = 1937
    WaterfoxSearchEngine = 1938
    WaterfoxContainers = 1939
    WaterfoxOrigins = 1940
    WaterfoxProtections = 1941
    WaterfoxPreferences = 1942
    ''' <summary>
    ''' AndroidHistory (1943) maps to 10135. AndroidSearchHistory (1945) and AndroidBookmarks (1947)
    ''' map to 10137 and 10139.
    ''' </summary>
    WaterfoxAndroidHistory = 1943
    WaterfoxAndroidFavicons = 1944
    WaterfoxAndroidSearchHistory = 1945
    WaterfoxAndroidThumbnails = 1946
    WaterfoxAndroidBookmarks = 1947
    WaterfoxAndroidV37Downloads = 1948
    ''' <summary>
    ''' 1949 maps to 10141, the highest Waterfox V4 value from the 1920–1959 block.
    ''' </summary>
    WaterfoxAndroidV41BrowserDbTabs = 1949
    WaterfoxAndroidV55RemoteDevices = 1950
    WaterfoxAndroidV47UrlAnnotations = 1951
    WaterfoxContentPrefs = 1952
    WaterfoxAutofillProfilesAddresses = 1953
    WaterfoxAutofillProfilesCreditCards = 1954
    WaterfoxOriginStorage = 1955
    WaterfoxAndroidComponentsV79Downloads = 1956
    WaterfoxAndroidV79TopSites = 1957
    WaterfoxAndroidV79SitePermissions = 1958
    ''' <summary>
    ''' 1959 fills the block, so TabCollections opens the continuation at 4200.
    ''' </summary>
    WaterfoxAndroidV79Tabs = 1959
    ''' <summary>
    ''' 4200 opens the Waterfox continuation block. 4200–4239 is the highest block in use.
    ''' </summary>
    WaterfoxAndroidV79TabCollections = 4200
    WaterfoxAndroidV82RecentlyClosedTabs = 4201
    WaterfoxAndroidV79SessionStorage = 4202
    WaterfoxAndroidLoginException = 4203
    WaterfoxMobileAutofillAddresses = 4204
    WaterfoxMobileAutofillCreditCards = 4205
    WaterfoxMobileLoginsL = 4206
    WaterfoxMobileLoginsM = 4207
    WaterfoxBounceTracking = 4208

    ''' <summary>
    ''' Cyberfox uses 1960–1982. Its DrameVelV4 members run from 10152 (8192 + 1960) to 10168 (8192 +
    ''' 1976).
    ''' </summary>
    CyberfoxCookies = 1960
    ''' <summary>
    ''' Offsets 0–19 match Waterfox, so 1961 − 40 = 1921 is WaterfoxDownloads. 1961 maps to 10153.
    ''' </summary>
    CyberfoxDownloads = 1961
    ''' <summary>
    ''' 8192 + 1962 = 10154 is not declared, so this SignOns has no V4 member, although
    ''' WaterfoxSignOns has 10114.
    ''' </summary>
    CyberfoxSignOns = 1962
    CyberfoxV1Cache = 1963
    ''' <summary>
    ''' FormHistory (1964) and History (1965) map to 10156 and 10157.
    ''' </summary>
    CyberfoxFormHistory = 1964
    CyberfoxHistory = 1965
    ''' <summary>
    ''' 1966 maps to 10158, DrameVelV4CyberfoxV2Cache.
    ''' </summary>
    CyberfoxV2Cache = 1966
    CyberfoxLogins = 1967
    CyberfoxHosts = 1968
    CyberfoxInputHistory = 1969
    CyberfoxFavicons = 1970
    CyberfoxReadingList = 1971
    ''' <summary>
    ''' 1972 maps to 10164, DrameVelV4CyberfoxBookmarks.
    ''' </summary>
    CyberfoxBookmarks = 1972
    CyberfoxBookmarksJson = 1973
    CyberfoxPermissions = 1974
    ''' <summary>
    ''' PermissionsHosts (1975) maps to 10167.
    ''' </summary>
    CyberfoxPermissionsHosts = 1975
    CyberfoxV42PermissionsPerms = 1976
    CyberfoxSession = 1977
    CyberfoxSearchEngine = 1978
    CyberfoxContainers = 1979
    CyberfoxPreferences = 1980
    CyberfoxContentPrefs = 1981
    ''' <summary>
    ''' 1982 is the last Cyberfox code, and 1983 to 1999 are free.
    ''' </summary>
    CyberfoxOriginStorage = 1982

    ''' <summary>
    ''' AolDesktop uses 2000–2004. Only Cookies, V2Cache and QuotaManager have DrameVelV4 members, at
    ''' 10194–10196.
    ''' </summary>
    AolDesktopArl = 2000
    ''' <summary>
    ''' 2000 and 2001 have no V4 forms, because 10192 and 10193 are not declared.
    ''' </summary>
    AolDesktopAut = 2001
    AolDesktopCookies = 2002
    AolDesktopV2Cache = 2003
    ''' <summary>
    ''' 2004 is the last AolDesktop code, and 2005 to 2039 are free.
    ''' </summary>
    AolDesktopQuotaManager = 2004

    ''' <summary>
    ''' Blisk uses 2040–2077. Its quota manager code, 2064, maps to DrameVelV4BliskMediaQuotaManager
    ''' (10256).
    ''' </summary>
    BliskCookies = 2040
    BliskDownloads = 2041
    BliskHistory = 2042
    BliskLoginData = 2043
    BliskTopSites = 2044
    BliskV2Cache = 2045
    BliskWebData = 2046
    BliskKeywordSearchTerms = 2047
    BliskShortcuts = 2048
    BliskSearchKeywords = 2049
    BliskAutofillProfile = 2050
    BliskCreditCard = 2051
    BliskFavicons = 2052
    BliskSession = 2053
    BliskTabs = 2054
    BliskServerCreditCard = 2055
    BliskServerAddress = 2056
    BliskBookmarks = 2057
    BliskHistoryProviderCache = 2058
    BliskNetworkActionPredictor = 2059
    BliskResourcePrefetchPredictor = 2060
    BliskSegmentUsage = 2061
    BliskSimpleCache = 2062
    BliskLoginStats = 2063
    BliskQuotaManager = 2064
    BliskDownloadsInProgressRaw = 2065
    BliskDownloadMetadata = 2066
    BliskPreferences = 2067
    BliskCompromisedCredentials = 2068
    BliskMediaHistoryPlaybackSession = 2069
    BliskMediaHistoryPlayback = 2070
    BliskInsecureCredentials = 2071
    BliskAccessContextAuditCookie = 2072
    BliskAccessContextAuditStorage = 2073
    BliskPlatformNotificationsRaw = 2074
    BliskLocalStorageRaw = 2075
    BliskSessionStorageRaw = 2076
    BliskIndexedDBRaw = 2077

    ''' <summary>
    ''' Chromium here is its own family at 2080–2119, apart from ChromiumBased at 120. It continues
    ''' at 2880–2892, shared with the ContChromium names.
    ''' </summary>
    ChromiumArchivedHistory = 2080
    ChromiumCookies = 2081
    ChromiumDownloads = 2082
    ChromiumHistory = 2083
    ChromiumHistoryIndex = 2084
    ChromiumLoginData = 2085
    ChromiumTopSites = 2086
    ChromiumV1Cache = 2087
    ChromiumV2Cache = 2088
    ChromiumWebData = 2089
    ChromiumKeywordSearchTerms = 2090
    ChromiumShortcuts = 2091
    ChromiumSearchKeywords = 2092
    ChromiumAutofillProfile = 2093
    ChromiumCreditCard = 2094
    ChromiumFavicons = 2095
    ChromiumSession = 2096
    ChromiumTabs = 2097
    ChromiumServerCreditCard = 2098
    ChromiumServerAddress = 2099
    ChromiumBookmarks = 2100
    ChromiumHistoryProviderCache = 2101
    ChromiumNetworkActionPredictor = 2102
    ChromiumResourcePrefetchPredictor = 2103
    ChromiumLoggedInPredictor = 2104
    ChromiumSegmentUsage = 2105
    ChromiumSimpleCache = 2106
    ChromiumLoginStats = 2107
    ChromiumLeakedCredentials = 2108
    ChromiumCompromisedCredentials = 2109
    ChromiumQuotaManager = 2110
    ChromiumMediaHistoryPlaybackSession = 2111
    ChromiumMediaHistoryPlayback = 2112
    ChromiumDownloadsInProgressRaw = 2113
    ChromiumDownloadMetadata = 2114
    ChromiumPreferences = 2115
    ChromiumInsecureCredentials = 2116
    ChromiumAccessContextAuditCookie = 2117
    ChromiumAccessContextAuditStorage = 2118
    ChromiumAppleWebKitCookiesBinary = 2119
    ''' <summary>
    ''' 2880 opens the Chromium continuation block. DrameVelV4ChromiumAppleWebKitCache is 8192 + 2880 =
    ''' 11072, and DrameVelV4ChromiumAndroidOfflinePages is 8192 + 2881 = 11073.
    ''' </summary>
    ChromiumAppleWebKitCache = 2880
    ChromiumAndroidOfflinePages = 2881
    ChromiumAndroidCacheBookmarkCache = 2882
    ChromiumAndroidCacheSearchTerms = 2883
    ChromiumAndroidTab = 2884
    ChromiumAppleWebKitDiskCache = 2885
    ChromiumPlatformNotificationsRaw = 2886
    ChromiumDipsBounceTracking = 2887
    ChromiumDipsPopupTracking = 2888
    ChromiumUrlKeyedMetrics = 2889
    ChromiumLocalStorageRaw = 2890
    ChromiumSessionStorageRaw = 2891
    ChromiumIndexedDBRaw = 2892

    ''' <summary>
    ''' Basilisk uses 2120–2139. Its DrameVelV4 members run from 10312 (8192 + 2120) to 10325 (8192 +
    ''' 2133).
    ''' </summary>
    BasiliskCookies = 2120
    BasiliskDownloads = 2121
    BasiliskFormHistory = 2122
    BasiliskHistory = 2123
    BasiliskHosts = 2124
    BasiliskInputHistory = 2125
    BasiliskFavicons = 2126
    BasiliskV2Cache = 2127
    BasiliskLogins = 2128
    BasiliskReadingList = 2129
    BasiliskBookmarks = 2130
    BasiliskBookmarksJson = 2131
    BasiliskPermissions = 2132
    BasiliskPermissionsPerms = 2133
    BasiliskSession = 2134
    BasiliskSearchEngine = 2135
    BasiliskContainers = 2136
    BasiliskPreferences = 2137
    BasiliskContentPrefs = 2138
    BasiliskOriginStorage = 2139

    ''' <summary>
    ''' CocCoc fills 2160–2199 and continues at 3280–3287, shared with the ContCocCoc names.
    ''' </summary>
    CocCocArchivedHistory = 2160
    CocCocCookies = 2161
    CocCocDownloads = 2162
    CocCocHistory = 2163
    CocCocHistoryIndex = 2164
    CocCocLoginData = 2165
    CocCocTopSites = 2166
    CocCocV2Cache = 2167
    CocCocWebData = 2168
    CocCocKeywordSearchTerms = 2169
    CocCocShortcuts = 2170
    CocCocSearchKeywords = 2171
    CocCocAutofillProfile = 2172
    CocCocCreditCard = 2173
    CocCocFavicons = 2174
    CocCocSession = 2175
    CocCocTabs = 2176
    CocCocServerCreditCard = 2177
    CocCocServerAddress = 2178
    CocCocBookmarks = 2179
    CocCocHistoryProviderCache = 2180
    CocCocNetworkActionPredictor = 2181
    CocCocResourcePrefetchPredictor = 2182
    CocCocLoggedInPredictor = 2183
    CocCocSegmentUsage = 2184
    CocCocSimpleCache = 2185
    CocCocLoginStats = 2186
    CocCocLeakedCredentials = 2187
    CocCocCompromisedCredentials = 2188
    CocCocQuotaManager = 2189
    CocCocDownloadsInProgressRaw = 2190
    CocCocDownloadMetadata = 2191
    CocCocMediaHistoryPlaybackSession = 2192
    CocCocMediaHistoryPlayback = 2193
    CocCocPreferences = 2194
    CocCocInsecureCredentials = 2195
    CocCocAppleWebKitCookiesBinary = 2196
    CocCocAppleWebKitCache = 2197
    CocCocAndroidOfflinePages = 2198
    CocCocAndroidTab = 2199
    ''' <summary>
    ''' 3280 opens the CocCoc continuation block, 3280–3319.
    ''' </summary>
    CocCociOSSession = 3280
    CocCocAppleWebKitDiskCache = 3281
    CocCocPlatformNotificationsRaw = 3282
    CocCocDipsBounceTracking = 3283
    CocCocDipsPopupTracking = 3284
    CocCocLocalStorageRaw = 3285
    CocCocSessionStorageRaw = 3286
    CocCocIndexedDBRaw = 3287

    ''' <summary>
    ''' EpicPrivacyBrowser fills 2200–2239 and continues at 2800–2813, shared with the
    ''' ContEpicPrivacyBrowser names.
    ''' </summary>
    EpicPrivacyBrowserArchivedHistory = 2200
    EpicPrivacyBrowserCookies = 2201
    EpicPrivacyBrowserDownloads = 2202
    EpicPrivacyBrowserHistory = 2203
    EpicPrivacyBrowserHistoryIndex = 2204
    EpicPrivacyBrowserLoginData = 2205
    EpicPrivacyBrowserTopSites = 2206
    EpicPrivacyBrowserV2Cache = 2207
    EpicPrivacyBrowserWebData = 2208
    EpicPrivacyBrowserKeywordSearchTerms = 2209
    EpicPrivacyBrowserShortcuts = 2210
    EpicPrivacyBrowserSearchKeywords = 2211
    EpicPrivacyBrowserAutofillProfile = 2212
    EpicPrivacyBrowserCreditCard = 2213
    EpicPrivacyBrowserFavicons = 2214
    EpicPrivacyBrowserSession = 2215
    EpicPrivacyBrowserTabs = 2216
    EpicPrivacyBrowserServerCreditCard = 2217
    EpicPrivacyBrowserServerAddress = 2218
    EpicPrivacyBrowserBookmarks = 2219
    EpicPrivacyBrowserHistoryProviderCache = 2220
    EpicPrivacyBrowserNetworkActionPredictor = 2221
    EpicPrivacyBrowserResourcePrefetchPredictor = 2222
    EpicPrivacyBrowserLoggedInPredictor = 2223
    EpicPrivacyBrowserSegmentUsage = 2224
    EpicPrivacyBrowserSimpleCache = 2225
    EpicPrivacyBrowserLoginStats = 2226
    EpicPrivacyBrowserQuotaManager = 2227
    EpicPrivacyBrowserAndroidOfflinePages = 2228
    EpicPrivacyBrowserDownloadsInProgressRaw = 2229
    EpicPrivacyBrowserCompromisedCredentials = 2230
    EpicPrivacyBrowserAndroidTab = 2231
    EpicPrivacyBrowserPreferences = 2232
    EpicPrivacyBrowserInsecureCredentials = 2233
    EpicPrivacyBrowserAppleWebKitCookiesBinary = 2234
    EpicPrivacyBrowserAppleWebKitCache = 2235
    EpicPrivacyBrowseriOSHistory = 2236
    EpicPrivacyBrowseriOSFavicons = 2237
    EpicPrivacyBrowseriOSBrowserDbTabs = 2238
    EpicPrivacyBrowseriOSRemoteDevices = 2239
    ''' <summary>
    ''' 2800 opens the EpicPrivacyBrowser continuation block, 2800–2839.
    ''' </summary>
    EpicPrivacyBrowseriOSPinnedTopSites = 2800
    EpicPrivacyBrowseriOSCachedTopSites = 2801
    EpicPrivacyBrowseriOSPageMetadata = 2802
    EpicPrivacyBrowseriOSBookmarks = 2803
    EpicPrivacyBrowserAndroidSites = 2804
    EpicPrivacyBrowserAndroidAudioQueue = 2805
    EpicPrivacyBrowserPlatformNotificationsRaw = 2806
    EpicPrivacyBrowserAccessContextAuditCookie = 2807
    EpicPrivacyBrowserAccessContextAuditStorage = 2808
    EpicPrivacyBrowserLocalStorageRaw = 2809
    EpicPrivacyBrowserSessionStorageRaw = 2810
    EpicPrivacyBrowserIndexedDBRaw = 2811
    EpicPrivacyBrowserDipsBounceTracking = 2812
    EpicPrivacyBrowserDipsPopupTracking = 2813

    ''' <summary>
    ''' QQBrowser fills 2240–2279 and continues at 3680–3684, shared with the ContQQBrowser names.
    ''' </summary>
    QQBrowserChromiumCookies = 2240
    QQBrowserChromiumDownloads = 2241
    QQBrowserChromiumHistory = 2242
    QQBrowserChromiumEncryptedStorageLogins = 2243
    QQBrowserChromiumTopSites = 2244
    QQBrowserChromiumV2Cache = 2245
    QQBrowserChromiumWebData = 2246
    QQBrowserChromiumKeywordSearchTerms = 2247
    QQBrowserChromiumShortcuts = 2248
    QQBrowserChromiumSearchKeywords = 2249
    QQBrowserChromiumAutofillProfile = 2250
    QQBrowserChromiumCreditCard = 2251
    QQBrowserChromiumFavicons = 2252
    QQBrowserChromiumSession = 2253
    QQBrowserChromiumTabs = 2254
    QQBrowserChromiumServerCreditCard = 2255
    QQBrowserChromiumServerAddress = 2256
    QQBrowserChromiumBookmarks = 2257
    QQBrowserChromiumHistoryProviderCache = 2258
    QQBrowserChromiumNetworkActionPredictor = 2259
    QQBrowserChromiumResourcePrefetchPredictor = 2260
    QQBrowserChromiumSegmentUsage = 2261
    QQBrowserChromiumSimpleCache = 2262
    QQBrowserChromiumQuotaManager = 2263
    QQBrowserChromiumDownloadsInProgressRaw = 2264
    QQBrowserChromiumPreferences = 2265
    QQBrowserAppleWebKitCookiesBinary = 2266
    QQBrowserAppleWebKitCache = 2267
    QQBrowseriOSHistory = 2268
    QQBrowseriOSSearchInputs = 2269
    QQBrowseriOSMttVideo = 2270
    QQBrowseriOSVideoHistory = 2271
    QQBrowserAndroidHistory = 2272
    QQBrowserAndroidInputHistory = 2273
    QQBrowserAndroidVideoHistory = 2274
    QQBrowserAndroidQbX5SdkVideo = 2275
    QQBrowserChromiumLoginData = 2276
    QQBrowserChromiumLoginStats = 2277
    QQBrowseriOSShortcut = 2278
    QQBrowserAppleWebKitDiskCache = 2279
    ''' <summary>
    ''' 3680 opens the QQBrowser continuation block, 3680–3719.
    ''' </summary>
    QQBrowserChromiumPlatformNotificationsRaw = 3680
    QQBrowseriOSDownload = 3681
    QQBrowserChromiumLocalStorageRaw = 3682
    QQBrowserChromiumSessionStorageRaw = 3683
    QQBrowserChromiumIndexedDBRaw = 3684

    ''' <summary>
    ''' MicrosoftEdgeChromium fills 2280–2319 and continues at 3240–3251, shared with the
    ''' ContMicrosoftEdgeChromium names. Cookies takes offset 0 (2280).
    ''' </summary>
    MicrosoftEdgeChromiumCookies = 2280
    MicrosoftEdgeChromiumDownloads = 2281
    MicrosoftEdgeChromiumHistory = 2282
    MicrosoftEdgeChromiumLoginData = 2283
    MicrosoftEdgeChromiumTopSites = 2284
    MicrosoftEdgeChromiumV2Cache = 2285
    MicrosoftEdgeChromiumWebData = 2286
    MicrosoftEdgeChromiumKeywordSearchTerms = 2287
    MicrosoftEdgeChromiumShortcuts = 2288
    MicrosoftEdgeChromiumSearchKeywords = 2289
    MicrosoftEdgeChromiumAutofillProfile = 2290
    MicrosoftEdgeChromiumCreditCard = 2291
    MicrosoftEdgeChromiumFavicons = 2292
    MicrosoftEdgeChromiumServerCreditCard = 2293
    MicrosoftEdgeChromiumServerAddress = 2294
    MicrosoftEdgeChromiumBookmarks = 2295
    MicrosoftEdgeChromiumNetworkActionPredictor = 2296
    MicrosoftEdgeChromiumResourcePrefetchPredictor = 2297
    MicrosoftEdgeChromiumSegmentUsage = 2298
    MicrosoftEdgeChromiumSimpleCache = 2299
    MicrosoftEdgeChromiumLoginStats = 2300
    MicrosoftEdgeChromiumSession = 2301
    MicrosoftEdgeChromiumTabs = 2302
    MicrosoftEdgeChromiumHistoryProviderCache = 2303
    MicrosoftEdgeChromiumLeakedCredentials = 2304
    MicrosoftEdgeChromiumAndroidOfflinePages = 2305
    MicrosoftEdgeChromiumCompromisedCredentials = 2306
    MicrosoftEdgeChromiumCollections = 2307
    MicrosoftEdgeChromiumQuotaManager = 2308
    MicrosoftEdgeChromiumDownloadsInProgressRaw = 2309
    MicrosoftEdgeChromiumMediaHistoryPlaybackSession = 2310
    MicrosoftEdgeChromiumMediaHistoryPlayback = 2311
    MicrosoftEdgeChromiumAndroidTab = 2312
    MicrosoftEdgeChromiumPreferences = 2313
    MicrosoftEdgeChromiumAppleWebKitCache = 2314
    MicrosoftEdgeChromiumInsecureCredentials = 2315
    MicrosoftEdgeChromiumAppleWebKitCookiesBinary = 2316
    MicrosoftEdgeChromiumBreached = 2317
    MicrosoftEdgeChromiumAndroidReadingList = 2318
    MicrosoftEdgeChromiumAndroidBingSearchHistory = 2319
    ''' <summary>
    ''' 3240 opens the MicrosoftEdgeChromium continuation block.
    ''' DrameVelV4MicrosoftEdgeChromiumNavigationHistory is 8192 + 3242 = 11434.
    ''' </summary>
    MicrosoftEdgeChromiumiOSSession = 3240
    MicrosoftEdgeChromiumAppleWebKitDiskCache = 3241
    MicrosoftEdgeChromiumNavigationHistory = 3242
    MicrosoftEdgeChromiumPlatformNotificationsRaw = 3243
    MicrosoftEdgeChromiumEdgeEDrop = 3244
    MicrosoftEdgeChromiumiOSDownload = 3245
    MicrosoftEdgeChromiumDipsBounceTracking = 3246
    MicrosoftEdgeChromiumDipsPopupTracking = 3247
    MicrosoftEdgeChromiumUrlKeyedMetrics = 3248
    MicrosoftEdgeChromiumLocalStorageRaw = 3249
    MicrosoftEdgeChromiumSessionStorageRaw = 3250
    MicrosoftEdgeChromiumIndexedDBRaw = 3251

    ''' <summary>
    ''' OperaGX fills 2320–2359 and continues at 3120–3129, shared with the ContOperaGX names.
    ''' DrameVelV4OperaGXiOSHistory is 8192 + 2359 = 10551.
    ''' </summary>
    OperaGXCookies = 2320
    OperaGXDownloads = 2321
    OperaGXHistory = 2322
    OperaGXLoginData = 2323
    OperaGXV2Cache = 2324
    OperaGXWebData = 2325
    OperaGXKeywordSearchTerms = 2326
    OperaGXShortcuts = 2327
    OperaGXSearchKeywords = 2328
    OperaGXAutofillProfile = 2329
    OperaGXCreditCard = 2330
    OperaGXFavicons = 2331
    OperaGXSession = 2332
    OperaGXTabs = 2333
    OperaGXServerCreditCard = 2334
    OperaGXServerAddress = 2335
    OperaGXBookmarks = 2336
    OperaGXHistoryProviderCache = 2337
    OperaGXNetworkActionPredictor = 2338
    OperaGXResourcePrefetchPredictor = 2339
    OperaGXSegmentUsage = 2340
    OperaGXSimpleCache = 2341
    OperaGXLoginStats = 2342
    OperaGXLeakedCredentials = 2343
    OperaGXCompromisedCredentials = 2344
    OperaGXQuotaManager = 2345
    OperaGXDownloadsInProgressRaw = 2346
    OperaGXFavorites = 2347
    OperaGXMediaHistoryPlaybackSession = 2348
    OperaGXMediaHistoryPlayback = 2349
    OperaGXPreferences = 2350
    OperaGXInsecureCredentials = 2351
    OperaGXAppleWebKitCookiesBinary = 2352
    OperaGXAppleWebKitCache = 2353
    OperaGXAndroidHistory = 2354
    OperaGXAndroidDownloads = 2355
    OperaGXAndroidStarred = 2356
    OperaGXAndroidTab = 2357
    OperaGXAndroidSyncDevice = 2358
    OperaGXiOSHistory = 2359
    ''' <summary>
    ''' 3120 opens the OperaGX continuation block, 3120–3159.
    ''' </summary>
    OperaGXiOSFavorites = 3120
    OperaGXiOSTabs = 3121
    OperaGXAppleWebKitDiskCache = 3122
    OperaGXiOSSite = 3123
    OperaGXPlatformNotificationsRaw = 3124
    OperaGXDipsBounceTracking = 3125
    OperaGXDipsPopupTracking = 3126
    OperaGXLocalStorageRaw = 3127
    OperaGXSessionStorageRaw = 3128
    OperaGXIndexedDBRaw = 3129

    ''' <summary>
    ''' CCleanerBrowser fills 2360–2399 and continues at 4040–4041, shared with the
    ''' ContCCleanerBrowser names.
    ''' </summary>
    CCleanerBrowserCookies = 2360
    CCleanerBrowserDownloads = 2361
    CCleanerBrowserHistory = 2362
    CCleanerBrowserLoginData = 2363
    CCleanerBrowserTopSites = 2364
    CCleanerBrowserV2Cache = 2365
    CCleanerBrowserWebData = 2366
    CCleanerBrowserKeywordSearchTerms = 2367
    CCleanerBrowserShortcuts = 2368
    CCleanerBrowserSearchKeywords = 2369
    CCleanerBrowserAutofillProfile = 2370
    CCleanerBrowserCreditCard = 2371
    CCleanerBrowserFavicons = 2372
    CCleanerBrowserSession = 2373
    CCleanerBrowserTabs = 2374
    CCleanerBrowserServerCreditCard = 2375
    CCleanerBrowserServerAddress = 2376
    CCleanerBrowserBookmarks = 2377
    CCleanerBrowserHistoryProviderCache = 2378
    CCleanerBrowserNetworkActionPredictor = 2379
    CCleanerBrowserResourcePrefetchPredictor = 2380
    CCleanerBrowserSegmentUsage = 2381
    CCleanerBrowserSimpleCache = 2382
    CCleanerBrowserLoginStats = 2383
    CCleanerBrowserLeakedCredentials = 2384
    CCleanerBrowserCompromisedCredentials = 2385
    CCleanerBrowserQuotaManager = 2386
    CCleanerBrowserMediaHistoryPlaybackSession = 2387
    CCleanerBrowserMediaHistoryPlayback = 2388
    CCleanerBrowserDownloadsInProgressRaw = 2389
    CCleanerBrowserDownloadMetadata = 2390
    CCleanerBrowserPreferences = 2391
    CCleanerBrowserInsecureCredentials = 2392
    CCleanerBrowserAccessContextAuditCookie = 2393
    CCleanerBrowserAccessContextAuditStorage = 2394
    CCleanerBrowserPlatformNotificationsRaw = 2395
    CCleanerBrowserDipsBounceTracking = 2396
    CCleanerBrowserDipsPopupTracking = 2397
    CCleanerBrowserUrlKeyedMetrics = 2398
    CCleanerBrowserLocalStorageRaw = 2399
    ''' <summary>
    ''' 4040 opens the CCleanerBrowser continuation block, 4040–4079.
    ''' </summary>
    CCleanerBrowserSessionStorageRaw = 4040
    CCleanerBrowserIndexedDBRaw = 4041

    ''' <summary>
    ''' AvastSecureBrowser fills 2400–2439 and continues at 3920–3923, shared with the
    ''' ContAvastSecureBrowser names.
    ''' </summary>
    AvastSecureBrowserCookies = 2400
    AvastSecureBrowserDownloads = 2401
    AvastSecureBrowserHistory = 2402
    AvastSecureBrowserLoginData = 2403
    AvastSecureBrowserTopSites = 2404
    AvastSecureBrowserV2Cache = 2405
    AvastSecureBrowserWebData = 2406
    AvastSecureBrowserKeywordSearchTerms = 2407
    AvastSecureBrowserShortcuts = 2408
    AvastSecureBrowserSearchKeywords = 2409
    AvastSecureBrowserAutofillProfile = 2410
    AvastSecureBrowserCreditCard = 2411
    AvastSecureBrowserFavicons = 2412
    AvastSecureBrowserSession = 2413
    AvastSecureBrowserTabs = 2414
    AvastSecureBrowserServerCreditCard = 2415
    AvastSecureBrowserServerAddress = 2416
    AvastSecureBrowserBookmarks = 2417
    AvastSecureBrowserHistoryProviderCache = 2418
    AvastSecureBrowserNetworkActionPredictor = 2419
    AvastSecureBrowserResourcePrefetchPredictor = 2420
    AvastSecureBrowserSegmentUsage = 2421
    AvastSecureBrowserSimpleCache = 2422
    AvastSecureBrowserLoginStats = 2423
    AvastSecureBrowserLeakedCredentials = 2424
    AvastSecureBrowserCompromisedCredentials = 2425
    AvastSecureBrowserQuotaManager = 2426
    AvastSecureBrowserMediaHistoryPlaybackSession = 2427
    AvastSecureBrowserMediaHistoryPlayback = 2428
    AvastSecureBrowserDownloadsInProgressRaw = 2429
    AvastSecureBrowserPreferences = 2430
    AvastSecureBrowserInsecureCredentials = 2431
    AvastSecureBrowserAccessContextAuditCookie = 2432
    AvastSecureBrowserAccessContextAuditStorage = 2433
    AvastSecureBrowserAppleWebKitCookiesBinary = 2434
    AvastSecureBrowserAppleWebKitCache = 2435
    AvastSecureBrowserAppleWebKitDiskCache = 2436
    AvastSecureBrowserPlatformNotificationsRaw = 2437
    AvastSecureBrowserDipsBounceTracking = 2438
    AvastSecureBrowserDipsPopupTracking = 2439
    ''' <summary>
    ''' 3920 opens the AvastSecureBrowser continuation block, 3920–3959.
    ''' </summary>
    AvastSecureBrowserUrlKeyedMetrics = 3920
    AvastSecureBrowserLocalStorageRaw = 3921
    AvastSecureBrowserSessionStorageRaw = 3922
    AvastSecureBrowserIndexedDBRaw = 3923

    ''' <summary>
    ''' AVGSecureBrowser fills 2440–2479. Its one continuation member, IndexedDBRaw, is at 4080,
    ''' shared with ContAVGSecureBrowserIndexedDBRaw.
    ''' </summary>
    AVGSecureBrowserCookies = 2440
    AVGSecureBrowserDownloads = 2441
    AVGSecureBrowserHistory = 2442
    AVGSecureBrowserLoginData = 2443
    AVGSecureBrowserTopSites = 2444
    AVGSecureBrowserV2Cache = 2445
    AVGSecureBrowserWebData = 2446
    AVGSecureBrowserKeywordSearchTerms = 2447
    AVGSecureBrowserShortcuts = 2448
    AVGSecureBrowserSearchKeywords = 2449
    AVGSecureBrowserAutofillProfile = 2450
    AVGSecureBrowserCreditCard = 2451
    AVGSecureBrowserFavicons = 2452
    AVGSecureBrowserSession = 2453
    AVGSecureBrowserTabs = 2454
    AVGSecureBrowserServerCreditCard = 2455
    AVGSecureBrowserServerAddress = 2456
    AVGSecureBrowserBookmarks = 2457
    AVGSecureBrowserHistoryProviderCache = 2458
    AVGSecureBrowserNetworkActionPredictor = 2459
    AVGSecureBrowserResourcePrefetchPredictor = 2460
    AVGSecureBrowserSegmentUsage = 2461
    AVGSecureBrowserSimpleCache = 2462
    AVGSecureBrowserLoginStats = 2463
    AVGSecureBrowserLeakedCredentials = 2464
    AVGSecureBrowserCompromisedCredentials = 2465
    AVGSecureBrowserQuotaManager = 2466
    AVGSecureBrowserMediaHistoryPlaybackSession = 2467
    AVGSecureBrowserMediaHistoryPlayback = 2468
    AVGSecureBrowserDownloadsInProgressRaw = 2469
    AVGSecureBrowserPreferences = 2470
    AVGSecureBrowserInsecureCredentials = 2471
    AVGSecureBrowserAccessContextAuditCookie = 2472
    AVGSecureBrowserAccessContextAuditStorage = 2473
    AVGSecureBrowserPlatformNotificationsRaw = 2474
    AVGSecureBrowserDipsBounceTracking = 2475
    AVGSecureBrowserDipsPopupTracking = 2476
    AVGSecureBrowserUrlKeyedMetrics = 2477
    AVGSecureBrowserLocalStorageRaw = 2478
    AVGSecureBrowserSessionStorageRaw = 2479
    ''' <summary>
    ''' 4080 opens the AVGSecureBrowser continuation block, 4080–4119.
    ''' </summary>
    AVGSecureBrowserIndexedDBRaw = 4080

    ''' <summary>
    ''' MinBrowser uses 2480–2489. Its DrameVelV4 members are 10672–10675.
    ''' </summary>
    MinBrowserCookies = 2480
    MinBrowserV2Cache = 2481
    MinBrowserSimpleCache = 2482
    MinBrowserQuotaManager = 2483
    MinBrowserSessionRestore = 2484
    MinBrowserDownloadsInProgressRaw = 2485
    MinBrowserPreferences = 2486
    MinBrowserLocalStorageRaw = 2487
    MinBrowserSessionStorageRaw = 2488
    MinBrowserIndexedDBRaw = 2489

    'Mozilla Based
    ContMozillaBasedAndroidTabCollections = 2520
    ''' <summary>
    ''' Each Cont name from this group onward has the same value as the member with the same name
    ''' minus the Cont prefix. For example, ContMozillaBasedAndroidTabCollections and
    ''' MozillaBasedAndroidTabCollections are both 2520. Two such names compare equal and are the
    ''' same dictionary key. Enum.GetValues lists the value once per name, so a loop over it visits
    ''' 2520 twice. ToString and Enum.GetName may return either name for a shared value and need not
    ''' return the same one each time. In a Select Case, the first Case that names either member of
    ''' a pair catches both, so a later Case naming the partner is never reached.
    ''' </summary>
    ContMozillaBasedAndroidRecentlyClosedTabs = 2521
    ContMozillaBasedAndroidSessionStorage = 2522
    ContMozillaBasedAutofillProfilesAddresses = 2523
    ContMozillaBasedAutofillProfilesCreditCards = 2524
    ContMozillaBasedPreferences = 2525
    ContMozillaBasediOSHistory = 2526
    ContMozillaBasediOSFavicons = 2527
    ContMozillaBasediOSBrowserDbTabs = 2528
    ContMozillaBasediOSRemoteDevices = 2529
    ContMozillaBasediOSPinnedTopSites = 2530
    ContMozillaBasediOSCachedTopSites = 2531
    ContMozillaBasediOSPageMetadata = 2532
    ContMozillaBasediOSBookmarks = 2533
    ContMozillaBasedMobileAutofillAddresses = 2534
    ContMozillaBasedMobileAutofillCreditCards = 2535
    ContMozillaBasedMobileLoginsL = 2536
    ContMozillaBasedMobileLoginsM = 2537
    ContMozillaBasedContentPrefs = 2538
    ContMozillaBasedRemoteTabs = 2539
    ContMozillaBasedAndroidLoginException = 2540
    ContMozillaBasedBounceTracking = 2541
    ContMozillaBasedPrivateBrowsingV2CacheUrl = 2542
    ContMozillaBasedSignedInUser = 2543
    ContMozillaBasedOriginStorage = 2544

    'Mozilla Official Browsers
    ContMozillaFirefoxAndroidV82RecentlyClosedTabs = 2560
    ''' <summary>
    ''' Each of these has the same value as the MozillaFirefox member of the same suffix, 2560–2584.
    ''' </summary>
    ContMozillaFirefoxAndroidV79SessionStorage = 2561
    ContMozillaFirefoxAutofillProfilesAddresses = 2562
    ContMozillaFirefoxAutofillProfilesCreditCards = 2563
    ContMozillaFirefoxPreferences = 2564
    ContMozillaFirefoxAppleWebKitCache = 2565
    ContMozillaFirefoxiOSHistory = 2566
    ContMozillaFirefoxiOSFavicons = 2567
    ContMozillaFirefoxiOSBrowserDbTabs = 2568
    ContMozillaFirefoxiOSRemoteDevices = 2569
    ContMozillaFirefoxiOSPinnedTopSites = 2570
    ContMozillaFirefoxiOSCachedTopSites = 2571
    ContMozillaFirefoxiOSPageMetadata = 2572
    ContMozillaFirefoxiOSBookmarks = 2573
    ContMozillaFirefoxMobileAutofillAddresses = 2574
    ContMozillaFirefoxMobileAutofillCreditCards = 2575
    ContMozillaFirefoxMobileLoginsL = 2576
    ContMozillaFirefoxMobileLoginsM = 2577
    ContMozillaFirefoxAppleWebKitDiskCache = 2578
    ContMozillaFirefoxContentPrefs = 2579
    ContMozillaFirefoxRemoteTabs = 2580
    ContMozillaFirefoxAndroidLoginException = 2581
    ContMozillaFirefoxBounceTracking = 2582
    ContMozillaFirefoxSignedInUser = 2583
    ContMozillaFirefoxOriginStorage = 2584

    ' Chromium Based Beyond Browsers
    ContChromiumBasedDownloadMetadata = 2600
    ''' <summary>
    ''' Each of these has the same value as the ChromiumBased member of the same suffix, 2600–2614.
    ''' </summary>
    ContChromiumBasedPreferences = 2601
    ContChromiumBasedV2OldCache = 2602
    ContChromiumBasedInsecureCredentials = 2603
    ContChromiumBasedAccessContextAuditCookie = 2604
    ContChromiumBasedAccessContextAuditStorage = 2605
    ContChromiumBasedQuotaManagerBuckets = 2606
    ContChromiumBasediOSSession = 2607
    ContChromiumBasedPlatformNotificationsRaw = 2608
    ContChromiumBasedDipsBounceTracking = 2609
    ContChromiumBasedDipsPopupTracking = 2610
    ContChromiumBasedUrlKeyedMetrics = 2611
    ContChromiumBasedLocalStorageRaw = 2612
    ContChromiumBasedSessionStorageRaw = 2613
    ContChromiumBasedIndexedDBRaw = 2614

    'Salam Web
    SalamWebCookies = 2640
    ''' <summary>
    ''' SalamWeb fills 2640–2679, and its IndexedDBRaw continues at 4120, shared with
    ''' ContSalamWebIndexedDBRaw. It is declared here in numeric order, between the 2600 and 2680
    ''' Cont groups.
    ''' </summary>
    SalamWebDownloads = 2641
    SalamWebHistory = 2642
    SalamWebLoginData = 2643
    SalamWebTopSites = 2644
    SalamWebV2Cache = 2645
    SalamWebWebData = 2646
    SalamWebKeywordSearchTerms = 2647
    SalamWebShortcuts = 2648
    SalamWebSearchKeywords = 2649
    SalamWebAutofillProfile = 2650
    SalamWebCreditCard = 2651
    SalamWebFavicons = 2652
    SalamWebSession = 2653
    SalamWebTabs = 2654
    SalamWebServerCreditCard = 2655
    SalamWebServerAddress = 2656
    SalamWebBookmarks = 2657
    SalamWebHistoryProviderCache = 2658
    SalamWebNetworkActionPredictor = 2659
    SalamWebResourcePrefetchPredictor = 2660
    SalamWebSegmentUsage = 2661
    SalamWebSimpleCache = 2662
    SalamWebLoginStats = 2663
    SalamWebLeakedCredentials = 2664
    SalamWebAndroidOfflinePages = 2665
    SalamWebCompromisedCredentials = 2666
    SalamWebQuotaManager = 2667
    SalamWebDownloadsInProgressRaw = 2668
    SalamWebDownloadMetadata = 2669
    SalamWebPreferences = 2670
    SalamWebInsecureCredentials = 2671
    SalamWebAppleWebKitCookiesBinary = 2672
    SalamWebAppleWebKitCache = 2673
    SalamWebAndroidTab = 2674
    SalamWebiOSSession = 2675
    SalamWebAppleWebKitDiskCache = 2676
    SalamWebPlatformNotificationsRaw = 2677
    SalamWebLocalStorageRaw = 2678
    SalamWebSessionStorageRaw = 2679
    ''' <summary>
    ''' 4120 opens the SalamWeb continuation block, 4120–4159.
    ''' </summary>
    SalamWebIndexedDBRaw = 4120

    'Chromium Based Official Browsers
    ContGoogleChromePreferences = 2680
    ''' <summary>
    ''' Each of these has the same value as the GoogleChrome member of the same suffix, 2680–2693.
    ''' </summary>
    ContGoogleChromeAppleWebKitCache = 2681
    ContGoogleChromeInsecureCredentials = 2682
    ContGoogleChromeAccessContextAuditCookie = 2683
    ContGoogleChromeAccessContextAuditStorage = 2684
    ContGoogleChromeiOSSession = 2685
    ContGoogleChromeAppleWebKitDiskCache = 2686
    ContGoogleChromePlatformNotificationsRaw = 2687
    ContGoogleChromeDipsBounceTracking = 2688
    ContGoogleChromeDipsPopupTracking = 2689
    ContGoogleChromeUrlKeyedMetrics = 2690
    ContGoogleChromeLocalStorageRaw = 2691
    ContGoogleChromeSessionStorageRaw = 2692
    ContGoogleChromeIndexedDBRaw = 2693

    'Chromium Based Browsers
    SamsungInternetChromiumCookies = 2720
    ''' <summary>
    ''' SamsungInternet fills 2720–2759, mixing members with and without Chromium in their names,
    ''' and continues at 4160–4162, shared with the ContSamsungInternet names.
    ''' </summary>
    SamsungInternetChromiumDownloads = 2721
    SamsungInternetChromiumHistory = 2722
    SamsungInternetChromiumLoginData = 2723
    SamsungInternetChromiumTopSites = 2724
    SamsungInternetChromiumWebData = 2725
    SamsungInternetChromiumKeywordSearchTerms = 2726
    SamsungInternetChromiumShortcuts = 2727
    SamsungInternetChromiumSearchKeywords = 2728
    SamsungInternetChromiumAutofillProfile = 2729
    SamsungInternetChromiumCreditCard = 2730
    SamsungInternetChromiumFavicons = 2731
    SamsungInternetChromiumServerCreditCard = 2732
    SamsungInternetChromiumServerAddress = 2733
    SamsungInternetChromiumBookmarks = 2734
    SamsungInternetChromiumHistoryProviderCache = 2735
    SamsungInternetChromiumNetworkActionPredictor = 2736
    SamsungInternetChromiumResourcePrefetchPredictor = 2737
    SamsungInternetChromiumSegmentUsage = 2738
    SamsungInternetChromiumSimpleCache = 2739
    SamsungInternetChromiumLoginStats = 2740
    SamsungInternetChromiumLeakedCredentials = 2741
    SamsungInternetChromiumAndroidOfflinePages = 2742
    SamsungInternetChromiumCompromisedCredentials = 2743
    SamsungInternetChromiumQuotaManager = 2744
    SamsungInternetChromiumDownloadsInProgressRaw = 2745
    SamsungInternetBookmarks = 2746
    SamsungInternetReadingList = 2747
    SamsungInternetTabs = 2748
    SamsungInternetChromiumPreferences = 2749
    SamsungInternetMostVisitedSites = 2750
    SamsungInternetPinTab = 2751
    SamsungInternetSearchEngine = 2752
    SamsungInternetMediaHistory = 2753
    SamsungInternetTab = 2754
    SamsungInternetChromiumInsecureCredentials = 2755
    SamsungInternetAutofillCreditCards = 2756
    SamsungInternetChromiumPlatformNotificationsRaw = 2757
    SamsungInternetChromiumLocalStorageRaw = 2758
    SamsungInternetChromiumSessionStorageRaw = 2759
    ''' <summary>
    ''' 4160 opens the SamsungInternet continuation block, 4160–4199.
    ''' </summary>
    SamsungInternetChromiumIndexedDBRaw = 4160
    SamsungInternetSearchHistory = 4161
    SamsungInternetQuickAccess = 4162

    ''' <summary>
    ''' UrlZone is the only member in 2760–2799. DrameVelV4UrlZone is 8192 + 2760 = 10952.
    ''' </summary>
    UrlZone = 2760

    ''' <summary>
    ''' Each of these has the same value as the EpicPrivacyBrowser member of the same suffix,
    ''' 2800–2813.
    ''' </summary>
    ContEpicPrivacyBrowseriOSPinnedTopSites = 2800
    ContEpicPrivacyBrowseriOSCachedTopSites = 2801
    ContEpicPrivacyBrowseriOSPageMetadata = 2802
    ContEpicPrivacyBrowseriOSBookmarks = 2803
    ContEpicPrivacyBrowserAndroidSites = 2804
    ContEpicPrivacyBrowserAndroidAudioQueue = 2805
    ContEpicPrivacyBrowserPlatformNotificationsRaw = 2806
    ContEpicPrivacyBrowserAccessContextAuditCookie = 2807
    ContEpicPrivacyBrowserAccessContextAuditStorage = 2808
    ContEpicPrivacyBrowserLocalStorageRaw = 2809
    ContEpicPrivacyBrowserSessionStorageRaw = 2810
    ContEpicPrivacyBrowserIndexedDBRaw = 2811
    ContEpicPrivacyBrowserDipsBounceTracking = 2812
    ContEpicPrivacyBrowserDipsPopupTracking = 2813

    ' Official Browsers
    ContOperaAppleWebKitCookiesBinary = 2840
    ''' <summary>
    ''' This group has the same values as the Opera continuation members, 2840–2864, including the
    ''' names without Blink.
    ''' </summary>
    ContOperaAppleWebKitCache = 2841
    ContOperaiOSHistory = 2842
    ContOperaiOSFavorites = 2843
    ContOperaiOSTabs = 2844
    ContOperaAndroidSavedPages = 2845
    ContOperaAndroidDownloads = 2846
    ContOperaiOSSpeedDial = 2847
    ContOperaAndroidRecentlyClosedTabs = 2848
    ContOperaAndroidHistoryAll = 2849
    ContOperaAppleWebKitDiskCache = 2850
    ContOperaiOSSite = 2851
    ContOperaBlinkPlatformNotificationsRaw = 2852
    ContOperaBlinkDipsBounceTracking = 2853
    ContOperaBlinkDipsPopupTracking = 2854
    ContOperaBlinkLocalStorageRaw = 2855
    ContOperaBlinkSessionStorageRaw = 2856
    ContOperaBlinkIndexedDBRaw = 2857
    ContOperaiOSTabGroup = 2858
    ContOperaAndroidTabGroups = 2859
    ContOperaAndroidSession = 2860
    ContOperaAndroidSessionTab = 2861
    ContOperaAndroidSessionRecentlyClosedTab = 2862
    ContOperaAndroidTabScreenshots = 2863
    ContOperaAndroidTabImageUrls = 2864
    ''' <summary>
    ''' Each of these has the same value as the Chromium member of the same suffix, 2880–2892.
    ''' </summary>
    ContChromiumAppleWebKitCache = 2880
    ContChromiumAndroidOfflinePages = 2881
    ContChromiumAndroidCacheBookmarkCache = 2882
    ContChromiumAndroidCacheSearchTerms = 2883
    ContChromiumAndroidTab = 2884
    ContChromiumAppleWebKitDiskCache = 2885
    ContChromiumPlatformNotificationsRaw = 2886
    ContChromiumDipsBounceTracking = 2887
    ContChromiumDipsPopupTracking = 2888
    ContChromiumUrlKeyedMetrics = 2889
    ContChromiumLocalStorageRaw = 2890
    ContChromiumSessionStorageRaw = 2891
    ContChromiumIndexedDBRaw = 2892

    'Chromium Based Browsers
    ContSRWareIronAccessContextAuditStorage = 2920
    ''' <summary>
    ''' Each of these has the same value as the SRWareIron member of the same suffix, 2920–2927.
    ''' </summary>
    ContSRWareIronPlatformNotificationsRaw = 2921
    ContSRWareIronDipsBounceTracking = 2922
    ContSRWareIronDipsPopupTracking = 2923
    ContSRWareIronUrlKeyedMetrics = 2924
    ContSRWareIronLocalStorageRaw = 2925
    ContSRWareIronSessionStorageRaw = 2926
    ContSRWareIronIndexedDBRaw = 2927

    ''' <summary>
    ''' Browser7Star uses 2960–2990. Its DrameVelV4 members run from 11152 (8192 + 2960) to 11176 (8192
    ''' + 2984).
    ''' </summary>
    Browser7StarCookies = 2960
    Browser7StarDownloads = 2961
    Browser7StarHistory = 2962
    Browser7StarLoginData = 2963
    Browser7StarTopSites = 2964
    Browser7StarV2Cache = 2965
    Browser7StarWebData = 2966
    Browser7StarKeywordSearchTerms = 2967
    Browser7StarShortcuts = 2968
    Browser7StarSearchKeywords = 2969
    Browser7StarAutofillProfile = 2970
    Browser7StarCreditCard = 2971
    Browser7StarFavicons = 2972
    Browser7StarSession = 2973
    Browser7StarTabs = 2974
    Browser7StarServerCreditCard = 2975
    Browser7StarServerAddress = 2976
    Browser7StarBookmarks = 2977
    Browser7StarHistoryProviderCache = 2978
    Browser7StarNetworkActionPredictor = 2979
    Browser7StarResourcePrefetchPredictor = 2980
    Browser7StarSegmentUsage = 2981
    Browser7StarSimpleCache = 2982
    Browser7StarLoginStats = 2983
    Browser7StarQuotaManager = 2984
    Browser7StarDownloadsInProgressRaw = 2985
    Browser7StarDownloadMetadata = 2986
    Browser7StarPreferences = 2987
    Browser7StarLocalStorageRaw = 2988
    Browser7StarSessionStorageRaw = 2989
    Browser7StarIndexedDBRaw = 2990

    ''' <summary>
    ''' NaverWhale fills 3000–3039 and continues at 3840–3844, shared with the ContNaverWhale names.
    ''' </summary>
    NaverWhaleCookies = 3000
    NaverWhaleDownloads = 3001
    NaverWhaleHistory = 3002
    NaverWhaleLoginData = 3003
    NaverWhaleTopSites = 3004
    NaverWhaleV2Cache = 3005
    NaverWhaleWebData = 3006
    NaverWhaleKeywordSearchTerms = 3007
    NaverWhaleShortcuts = 3008
    NaverWhaleSearchKeywords = 3009
    NaverWhaleAutofillProfile = 3010
    NaverWhaleCreditCard = 3011
    NaverWhaleFavicons = 3012
    NaverWhaleSession = 3013
    NaverWhaleTabs = 3014
    NaverWhaleServerCreditCard = 3015
    NaverWhaleServerAddress = 3016
    NaverWhaleBookmarks = 3017
    NaverWhaleHistoryProviderCache = 3018
    NaverWhaleNetworkActionPredictor = 3019
    NaverWhaleResourcePrefetchPredictor = 3020
    NaverWhaleSegmentUsage = 3021
    NaverWhaleSimpleCache = 3022
    NaverWhaleLoginStats = 3023
    NaverWhaleLeakedCredentials = 3024
    NaverWhaleCompromisedCredentials = 3025
    NaverWhaleQuotaManager = 3026
    NaverWhaleMediaHistoryPlaybackSession = 3027
    NaverWhaleMediaHistoryPlayback = 3028
    NaverWhaleDownloadsInProgressRaw = 3029
    NaverWhaleDownloadMetadata = 3030
    NaverWhalePreferences = 3031
    NaverWhaleAndroidOfflinePages = 3032
    NaverWhaleAndroidTab = 3033
    NaverWhaleAppleWebKitCookiesBinary = 3034
    NaverWhaleAppleWebKitCache = 3035
    NaverWhaleInsecureCredentials = 3036
    NaverWhaleAppleWebKitDiskCache = 3037
    NaverWhalePlatformNotificationsRaw = 3038
    NaverWhaleDipsBounceTracking = 3039
    ''' <summary>
    ''' 3840 opens the NaverWhale continuation block, 3840–3879.
    ''' </summary>
    NaverWhaleDipsPopupTracking = 3840
    NaverWhaleUrlKeyedMetrics = 3841
    NaverWhaleLocalStorageRaw = 3842
    NaverWhaleSessionStorageRaw = 3843
    NaverWhaleIndexedDBRaw = 3844

    ''' <summary>
    ''' Dolphin uses 3040–3075, with its Android, AppleWebKit, Chromium and iOS members mixed in one
    ''' block. Its DrameVelV4 members are 11242–11245 and 11259.
    ''' </summary>
    DolphinAndroidBrowserBookmarks = 3040
    DolphinAndroidBrowserHistory = 3041
    DolphinAndroidBrowserSearchHistory = 3042
    DolphinAndroidBrowserFavicons = 3043
    DolphinAndroidBrowserThumbnails = 3044
    DolphinAndroidBrowserTouchIcons = 3045
    DolphinAndroidBrowserFormHistory = 3046
    DolphinAndroidBrowserLoginData = 3047
    DolphinAndroidBrowserCookies = 3048
    DolphinAppleWebKitWebpageIcons = 3049
    DolphinChromiumCookies = 3050
    DolphinChromiumV2Cache = 3051
    DolphinChromiumSimpleCache = 3052
    DolphinChromiumQuotaManager = 3053
    DolphinChromiumDownloadsInProgressRaw = 3054
    DolphinChromiumWebData = 3055
    DolphinChromiumSearchKeywords = 3056
    DolphinChromiumAutofillProfile = 3057
    DolphinChromiumCreditCard = 3058
    DolphinChromiumServerCreditCard = 3059
    DolphinChromiumServerAddress = 3060
    DolphinChromiumPlatformNotificationsRaw = 3061
    DolphinChromiumPreferences = 3062
    DolphinAndroidDownloads = 3063
    DolphinAndroidFavorites = 3064
    DolphinAndroidMostVisited = 3065
    DolphinAppleWebKitCookiesBinary = 3066
    DolphinAppleWebKitCache = 3067
    DolphinAppleWebKitDiskCache = 3068
    DolphiniOSHistory = 3069
    DolphiniOSBookmarks = 3070
    DolphiniOSDownloads = 3071
    DolphiniOSSpeedDials = 3072
    DolphinChromiumLocalStorageRaw = 3073
    DolphinChromiumSessionStorageRaw = 3074
    DolphinChromiumIndexedDBRaw = 3075

    'Official Browsers
    ContBraveiOSPlaylistItems = 3080
    ''' <summary>
    ''' Each of these has the same value as the Brave member of the same suffix, 3080–3097.
    ''' </summary>
    ContBraveiOSRecentSearch = 3081
    ContBraveiOSRewards = 3082
    ContBraveAppleWebKitDiskCache = 3083
    ContBraveiOSPlaylistFolder = 3084
    ContBraveiOSRecentlyClosed = 3085
    ContBravePlatformNotificationsRaw = 3086
    ContBraveiOSBlockedResource = 3087
    ContBraveiOSBraveVPNAlert = 3088
    ContBraveiOSSessionWindow = 3089
    ContBraveiOSSessionTabGroup = 3090
    ContBraveiOSSessionTab = 3091
    ContBraveUrlKeyedMetrics = 3092
    ContBraveDipsBounceTracking = 3093
    ContBraveDipsPopupTracking = 3094
    ContBraveLocalStorageRaw = 3095
    ContBraveSessionStorageRaw = 3096
    ContBraveIndexedDBRaw = 3097

    'OperaGX
    ContOperaGXiOSFavorites = 3120
    ''' <summary>
    ''' Each of these has the same value as the OperaGX member of the same suffix, 3120–3129.
    ''' </summary>
    ContOperaGXiOSTabs = 3121
    ContOperaGXAppleWebKitDiskCache = 3122
    ContOperaGXiOSSite = 3123
    ContOperaGXPlatformNotificationsRaw = 3124
    ContOperaGXDipsBounceTracking = 3125
    ContOperaGXDipsPopupTracking = 3126
    ContOperaGXLocalStorageRaw = 3127
    ContOperaGXSessionStorageRaw = 3128
    ContOperaGXIndexedDBRaw = 3129
    ''' <summary>
    ''' The ContYandex values, 3160–3169, are the same as the Yandex continuation members.
    ''' </summary>
    ContYandexYaPassmanDataLeakedCredentials = 3160
    ContYandexYaPassmanDataInsecureCredentials = 3161
    ContYandexAppleWebKitDiskCache = 3162
    ContYandexPlatformNotificationsRaw = 3163
    ContYandexDipsBounceTracking = 3164
    ContYandexDipsPopupTracking = 3165
    ContYandexUrlKeyedMetrics = 3166
    ContYandexLocalStorageRaw = 3167
    ContYandexSessionStorageRaw = 3168
    ContYandexIndexedDBRaw = 3169
    ''' <summary>
    ''' OperaMini has its own block, 3200–3232. Its codes are separate from OperaBlink, so
    ''' OperaMiniChromiumCookies is 3201 while OperaBlinkCookies is 841.
    ''' </summary>
    OperaMiniChromiumBookmarks = 3200
    OperaMiniChromiumCookies = 3201
    OperaMiniChromiumFavicons = 3202
    OperaMiniChromiumHistory = 3203
    OperaMiniChromiumDownloads = 3204
    OperaMiniChromiumSegmentUsage = 3205
    OperaMiniChromiumKeywordSearchTerms = 3206
    OperaMiniChromiumQuotaManager = 3207
    OperaMiniChromiumWebData = 3208
    OperaMiniChromiumAutofillProfile = 3209
    OperaMiniChromiumCreditCard = 3210
    OperaMiniChromiumServerCreditCard = 3211
    OperaMiniChromiumServerAddress = 3212
    OperaMiniChromiumV2Cache = 3213
    OperaMiniChromiumSimpleCache = 3214
    OperaMiniFavorites = 3215
    OperaMiniAndroidBrowserFormHistory = 3216
    OperaMiniAndroidBrowserLoginData = 3217
    OperaMiniAndroidBrowserCookies = 3218
    OperaMiniAppleWebKitCookiesBinary = 3219
    OperaMiniAppleWebKitCache = 3220
    OperaMiniiOSHistory = 3221
    OperaMiniAndroidHistory = 3222
    OperaMiniAndroidWVDownloads = 3223
    OperaMiniAndroidSavedPages = 3224
    OperaMiniiOSSavedPages = 3225
    OperaMiniAppleWebKitDiskCache = 3226
    OperaMiniChromiumPlatformNotificationsRaw = 3227
    OperaMiniChromiumPreferences = 3228
    OperaMiniAndroidDownloads = 3229
    OperaMiniChromiumLocalStorageRaw = 3230
    OperaMiniChromiumSessionStorageRaw = 3231
    OperaMiniChromiumIndexedDBRaw = 3232
    ''' <summary>
    ''' Each of these has the same value as the MicrosoftEdgeChromium member of the same suffix,
    ''' 3240–3251.
    ''' </summary>
    ContMicrosoftEdgeChromiumiOSSession = 3240
    ContMicrosoftEdgeChromiumAppleWebKitDiskCache = 3241
    ContMicrosoftEdgeChromiumNavigationHistory = 3242
    ContMicrosoftEdgeChromiumPlatformNotificationsRaw = 3243
    ContMicrosoftEdgeChromiumEdgeEDrop = 3244
    ContMicrosoftEdgeChromiumiOSDownload = 3245
    ContMicrosoftEdgeChromiumDipsBounceTracking = 3246
    ContMicrosoftEdgeChromiumDipsPopupTracking = 3247
    ContMicrosoftEdgeChromiumUrlKeyedMetrics = 3248
    ContMicrosoftEdgeChromiumLocalStorageRaw = 3249
    ContMicrosoftEdgeChromiumSessionStorageRaw = 3250
    ContMicrosoftEdgeChromiumIndexedDBRaw = 3251
    ''' <summary>
    ''' Each of these has the same value as the CocCoc member of the same suffix, 3280–3287.
    ''' </summary>
    ContCocCociOSSession = 3280
    ContCocCocAppleWebKitDiskCache = 3281
    ContCocCocPlatformNotificationsRaw = 3282
    ContCocCocDipsBounceTracking = 3283
    ContCocCocDipsPopupTracking = 3284
    ContCocCocLocalStorageRaw = 3285
    ContCocCocSessionStorageRaw = 3286
    ContCocCocIndexedDBRaw = 3287
    ''' <summary>
    ''' OperaTouch uses 3320–3336. Its DrameVelV4 members are 11512–11519.
    ''' </summary>
    OperaTouchChromiumCookies = 3320
    OperaTouchChromiumQuotaManager = 3321
    OperaTouchChromiumWebData = 3322
    OperaTouchChromiumAutofillProfile = 3323
    OperaTouchChromiumCreditCard = 3324
    OperaTouchChromiumServerCreditCard = 3325
    OperaTouchChromiumServerAddress = 3326
    OperaTouchChromiumSimpleCache = 3327
    OperaTouchAndroidHistory = 3328
    OperaTouchAndroidDownloads = 3329
    OperaTouchAndroidStarred = 3330
    OperaTouchAndroidTab = 3331
    OperaTouchAndroidSyncDevice = 3332
    OperaTouchChromiumPlatformNotificationsRaw = 3333
    OperaTouchChromiumLocalStorageRaw = 3334
    OperaTouchChromiumSessionStorageRaw = 3335
    OperaTouchChromiumIndexedDBRaw = 3336
    ''' <summary>
    ''' Maxthon fills 3360–3399 and continues at 3720–3737. That continuation is declared right
    ''' after 3399, before MintBrowser at 3400, so declaration order is not numeric here.
    ''' </summary>
    MaxthonChromiumCookies = 3360
    MaxthonChromiumDownloads = 3361
    MaxthonChromiumHistory = 3362
    MaxthonChromiumLoginData = 3363
    MaxthonChromiumTopSites = 3364
    MaxthonChromiumV2Cache = 3365
    MaxthonChromiumWebData = 3366
    MaxthonChromiumKeywordSearchTerms = 3367
    MaxthonChromiumShortcuts = 3368
    MaxthonChromiumSearchKeywords = 3369
    MaxthonChromiumAutofillProfile = 3370
    MaxthonChromiumCreditCard = 3371
    MaxthonChromiumFavicons = 3372
    MaxthonChromiumSession = 3373
    MaxthonChromiumTabs = 3374
    MaxthonChromiumServerCreditCard = 3375
    MaxthonChromiumServerAddress = 3376
    MaxthonChromiumBookmarks = 3377
    MaxthonChromiumNetworkActionPredictor = 3378
    MaxthonChromiumResourcePrefetchPredictor = 3379
    MaxthonChromiumSegmentUsage = 3380
    MaxthonChromiumSimpleCache = 3381
    MaxthonChromiumLoginStats = 3382
    MaxthonChromiumCompromisedCredentials = 3383
    MaxthonChromiumQuotaManager = 3384
    MaxthonChromiumMediaHistoryPlaybackSession = 3385
    MaxthonChromiumMediaHistoryPlayback = 3386
    MaxthonChromiumDownloadsInProgressRaw = 3387
    MaxthonChromiumDownloadMetadata = 3388
    MaxthonChromiumPreferences = 3389
    MaxthonChromiumInsecureCredentials = 3390
    MaxthonChromiumAccessContextAuditCookie = 3391
    MaxthonChromiumAccessContextAuditStorage = 3392
    MaxthonAppleWebKitCookiesBinary = 3393
    MaxthonAppleWebKitCache = 3394
    MaxthonAndroidFormHistory = 3395
    MaxthonAndroidLoginData = 3396
    MaxthonAndroidCookies = 3397
    MaxthonAppleWebKitWebpageIcons = 3398
    MaxthonAppleWebKitDiskCache = 3399
    ''' <summary>
    ''' 3720 opens the Maxthon continuation block, 3720–3759. Its values are shared with the
    ''' ContMaxthon names.
    ''' </summary>
    MaxthonChromiumPlatformNotificationsRaw = 3720
    MaxthonAndroidHistory = 3721
    MaxthonAndroidBookmark = 3722
    MaxthonAndroidSearchKeyword = 3723
    MaxthonAndroidForm = 3724
    MaxthonAndroidFavorite = 3725
    MaxthonAndroidMxQuickDial = 3726
    MaxthonAndroidFavicon = 3727
    MaxthonAndroidDownloads = 3728
    MaxthoniOSBookmarks = 3729
    MaxthoniOSHistory = 3730
    MaxthoniOSSearchKeyword = 3731
    MaxthoniOSDownloads = 3732
    MaxthoniOSFormAutofill = 3733
    MaxthoniOSFavicon = 3734
    MaxthonChromiumLocalStorageRaw = 3735
    MaxthonChromiumSessionStorageRaw = 3736
    MaxthonChromiumIndexedDBRaw = 3737
    ''' <summary>
    ''' MintBrowser uses 3400–3420. Its DrameVelV4 members are 11592–11600.
    ''' </summary>
    MintBrowserChromiumCookies = 3400
    MintBrowserChromiumWebData = 3401
    MintBrowserChromiumSearchKeywords = 3402
    MintBrowserChromiumAutofillProfile = 3403
    MintBrowserChromiumCreditCard = 3404
    MintBrowserChromiumServerCreditCard = 3405
    MintBrowserChromiumServerAddress = 3406
    MintBrowserChromiumSimpleCache = 3407
    MintBrowserChromiumQuotaManager = 3408
    MintBrowserAndroidBookmarks = 3409
    MintBrowserAndroidHistory = 3410
    MintBrowserAndroidSearchHistory = 3411
    MintBrowserAndroidFavicons = 3412
    MintBrowserAndroidThumbnails = 3413
    MintBrowserAndroidTouchIcons = 3414
    MintBrowserAndroidMostVisited = 3415
    MintBrowserAndroidDownloadManagement = 3416
    MintBrowserSearchHistory = 3417
    MintBrowserChromiumLocalStorageRaw = 3418
    MintBrowserChromiumSessionStorageRaw = 3419
    MintBrowserChromiumIndexedDBRaw = 3420
    ''' <summary>
    ''' MiBrowser uses 3440–3466. Preferences (3466) is declared last, after SessionStorageRaw and
    ''' IndexedDBRaw.
    ''' </summary>
    MiBrowserChromiumCookies = 3440
    MiBrowserChromiumLoginData = 3441
    MiBrowserChromiumWebData = 3442
    MiBrowserChromiumSearchKeywords = 3443
    MiBrowserChromiumAutofillProfile = 3444
    MiBrowserChromiumCreditCard = 3445
    MiBrowserChromiumServerCreditCard = 3446
    MiBrowserChromiumServerAddress = 3447
    MiBrowserChromiumSimpleCache = 3448
    MiBrowserChromiumLoginStats = 3449
    MiBrowserChromiumQuotaManager = 3450
    MiBrowserChromiumInsecureCredentials = 3451
    MiBrowserAndroidBookmarks = 3452
    MiBrowserAndroidHistory = 3453
    MiBrowserAndroidSearchHistory = 3454
    MiBrowserAndroidFavicons = 3455
    MiBrowserAndroidThumbnails = 3456
    MiBrowserAndroidTouchIcons = 3457
    MiBrowserAndroidMostVisited = 3458
    MiBrowserAndroidDownloadManagement = 3459
    MiBrowserAndroidSnapshots = 3460
    MiBrowserSearchHistory = 3461
    MiBrowserChromiumPlatformNotificationsRaw = 3462
    MiBrowserChromiumLocalStorageRaw = 3463
    MiBrowserChromiumSessionStorageRaw = 3464
    MiBrowserChromiumIndexedDBRaw = 3465
    MiBrowserChromiumPreferences = 3466

    ''' <summary>
    ''' DissenterBrowser uses 3480–3513. Its DrameVelV4 members run from 11672 (8192 + 3480) to 11699
    ''' (8192 + 3507).
    ''' </summary>
    DissenterBrowserCookies = 3480
    DissenterBrowserDownloads = 3481
    DissenterBrowserHistory = 3482
    DissenterBrowserLoginData = 3483
    DissenterBrowserTopSites = 3484
    DissenterBrowserV2Cache = 3485
    DissenterBrowserWebData = 3486
    DissenterBrowserKeywordSearchTerms = 3487
    DissenterBrowserShortcuts = 3488
    DissenterBrowserSearchKeywords = 3489
    DissenterBrowserAutofillProfile = 3490
    DissenterBrowserCreditCard = 3491
    DissenterBrowserFavicons = 3492
    DissenterBrowserServerCreditCard = 3493
    DissenterBrowserServerAddress = 3494
    DissenterBrowserBookmarks = 3495
    DissenterBrowserNetworkActionPredictor = 3496
    DissenterBrowserResourcePrefetchPredictor = 3497
    DissenterBrowserSegmentUsage = 3498
    DissenterBrowserSimpleCache = 3499
    DissenterBrowserLoginStats = 3500
    DissenterBrowserSession = 3501
    DissenterBrowserTabs = 3502
    DissenterBrowserHistoryProviderCache = 3503
    DissenterBrowserQuotaManager = 3504
    DissenterBrowserDownloadsInProgressRaw = 3505
    DissenterBrowserMediaHistoryPlaybackSession = 3506
    DissenterBrowserMediaHistoryPlayback = 3507
    DissenterBrowserDownloadMetadata = 3508
    DissenterBrowserPreferences = 3509
    DissenterBrowserPlatformNotificationsRaw = 3510
    DissenterBrowserLocalStorageRaw = 3511
    DissenterBrowserSessionStorageRaw = 3512
    DissenterBrowserIndexedDBRaw = 3513
    ''' <summary>
    ''' OperaCrypto fills 3520–3559 and continues at 3880–3883, shared with the ContOperaCrypto
    ''' names.
    ''' </summary>
    OperaCryptoCookies = 3520
    OperaCryptoDownloads = 3521
    OperaCryptoHistory = 3522
    OperaCryptoLoginData = 3523
    OperaCryptoV2Cache = 3524
    OperaCryptoWebData = 3525
    OperaCryptoKeywordSearchTerms = 3526
    OperaCryptoShortcuts = 3527
    OperaCryptoSearchKeywords = 3528
    OperaCryptoAutofillProfile = 3529
    OperaCryptoCreditCard = 3530
    OperaCryptoFavicons = 3531
    OperaCryptoSession = 3532
    OperaCryptoTabs = 3533
    OperaCryptoServerCreditCard = 3534
    OperaCryptoServerAddress = 3535
    OperaCryptoBookmarks = 3536
    OperaCryptoHistoryProviderCache = 3537
    OperaCryptoNetworkActionPredictor = 3538
    OperaCryptoResourcePrefetchPredictor = 3539
    OperaCryptoSegmentUsage = 3540
    OperaCryptoSimpleCache = 3541
    OperaCryptoLoginStats = 3542
    OperaCryptoQuotaManager = 3543
    OperaCryptoDownloadsInProgressRaw = 3544
    OperaCryptoPreferences = 3545
    OperaCryptoInsecureCredentials = 3546
    OperaCryptoAndroidHistory = 3547
    OperaCryptoAndroidDownloads = 3548
    OperaCryptoAndroidStarred = 3549
    OperaCryptoAndroidTab = 3550
    OperaCryptoAppleWebKitCookiesBinary = 3551
    OperaCryptoAppleWebKitCache = 3552
    OperaCryptoiOSHistory = 3553
    OperaCryptoiOSFavorites = 3554
    OperaCryptoiOSTabs = 3555
    OperaCryptoAppleWebKitDiskCache = 3556
    OperaCryptoiOSSite = 3557
    OperaCryptoPlatformNotificationsRaw = 3558
    OperaCryptoDipsBounceTracking = 3559
    ''' <summary>
    ''' 3880 opens the OperaCrypto continuation block, 3880–3919.
    ''' </summary>
    OperaCryptoDipsPopupTracking = 3880
    OperaCryptoLocalStorageRaw = 3881
    OperaCryptoSessionStorageRaw = 3882
    OperaCryptoIndexedDBRaw = 3883

    'Opera Based
    OperaBasedAndroidHistory = 3560
    ''' <summary>
    ''' OperaBased uses 3560–3570. DrameVelV4OperaBasediOSHistory is 8192 + 3565 = 11757.
    ''' </summary>
    OperaBasedAndroidDownloads = 3561
    OperaBasedAndroidStarred = 3562
    OperaBasedAndroidTab = 3563
    OperaBasedAndroidSyncDevice = 3564
    OperaBasediOSHistory = 3565
    OperaBasediOSFavorites = 3566
    OperaBasediOSTabs = 3567
    OperaBasediOSSite = 3568
    OperaBasediOSSpeedDial = 3569
    OperaBasediOSTabGroup = 3570

    ''' <summary>
    ''' This has the same value as AppleSafariWebKitDiskCache, 3600.
    ''' </summary>
    ContAppleSafariWebKitDiskCache = 3600

    'Tor Browser
    TorHistory = 3640
    ''' <summary>
    ''' Tor uses 3640–3648. No DrameVelV4 member maps to this range, 11832–11840.
    ''' </summary>
    TorFavicons = 3641
    TorBookmarks = 3642
    TorBookmarksJson = 3643
    TorSearchEngine = 3644
    TorOrigins = 3645
    TorContainers = 3646
    TorPreferences = 3647
    TorOriginStorage = 3648

    'Cont-QQBrowser
    ContQQBrowserChromiumPlatformNotificationsRaw = 3680
    ''' <summary>
    ''' Each of these has the same value as the QQBrowser member of the same suffix, 3680–3684.
    ''' </summary>
    ContQQBrowseriOSDownload = 3681
    ContQQBrowserChromiumLocalStorageRaw = 3682
    ContQQBrowserChromiumSessionStorageRaw = 3683
    ContQQBrowserChromiumIndexedDBRaw = 3684

    'Cont-Maxthon
    ContMaxthonChromiumPlatformNotificationsRaw = 3720
    ''' <summary>
    ''' Each of these has the same value as the Maxthon member of the same suffix, 3720–3737.
    ''' </summary>
    ContMaxthonAndroidHistory = 3721
    ContMaxthonAndroidBookmark = 3722
    ContMaxthonAndroidSearchKeyword = 3723
    ContMaxthonAndroidForm = 3724
    ContMaxthonAndroidFavorite = 3725
    ContMaxthonAndroidMxQuickDial = 3726
    ContMaxthonAndroidFavicon = 3727
    ContMaxthonAndroidDownloads = 3728
    ContMaxthoniOSBookmarks = 3729
    ContMaxthoniOSHistory = 3730
    ContMaxthoniOSSearchKeyword = 3731
    ContMaxthoniOSDownloads = 3732
    ContMaxthoniOSFormAutofill = 3733
    ContMaxthoniOSFavicon = 3734
    ContMaxthonChromiumLocalStorageRaw = 3735
    ContMaxthonChromiumSessionStorageRaw = 3736
    ContMaxthonChromiumIndexedDBRaw = 3737

    'Cont-Vivaldi
    ContVivaldiAppleWebKitDiskCache = 3760
    ''' <summary>
    ''' Each of these has the same value as the Vivaldi member of the same suffix, 3760–3766.
    ''' </summary>
    ContVivaldiDipsBounceTracking = 3761
    ContVivaldiDipsPopupTracking = 3762
    ContVivaldiUrlKeyedMetrics = 3763
    ContVivaldiLocalStorageRaw = 3764
    ContVivaldiSessionStorageRaw = 3765
    ContVivaldiIndexedDBRaw = 3766
    'Cont-ComodoDragon
    ContComodoDragonDipsPopupTracking = 3800
    ''' <summary>
    ''' Each of these has the same value as the ComodoDragon member of the same suffix, 3800–3804.
    ''' </summary>
    ContComodoDragonUrlKeyedMetrics = 3801
    ContComodoDragonLocalStorageRaw = 3802
    ContComodoDragonSessionStorageRaw = 3803
    ContComodoDragonIndexedDBRaw = 3804
    'Cont-Naver Whale
    ContNaverWhaleDipsPopupTracking = 3840
    ''' <summary>
    ''' Each of these has the same value as the NaverWhale member of the same suffix, 3840–3844.
    ''' </summary>
    ContNaverWhaleUrlKeyedMetrics = 3841
    ContNaverWhaleLocalStorageRaw = 3842
    ContNaverWhaleSessionStorageRaw = 3843
    ContNaverWhaleIndexedDBRaw = 3844
    'Cont-OperaCrypto
    ContOperaCryptoDipsPopupTracking = 3880
    ''' <summary>
    ''' Each of these has the same value as the OperaCrypto member of the same suffix, 3880–3883.
    ''' </summary>
    ContOperaCryptoLocalStorageRaw = 3881
    ContOperaCryptoSessionStorageRaw = 3882
    ContOperaCryptoIndexedDBRaw = 3883
    'Cont-Avast
    ContAvastSecureBrowserUrlKeyedMetrics = 3920
    ''' <summary>
    ''' Each of these has the same value as the AvastSecureBrowser member of the same suffix,
    ''' 3920–3923.
    ''' </summary>
    ContAvastSecureBrowserLocalStorageRaw = 3921
    ContAvastSecureBrowserSessionStorageRaw = 3922
    ContAvastSecureBrowserIndexedDBRaw = 3923
    'Cont-Sleipnir
    ContSleipnirChromiumSessionStorageRaw = 3960
    ''' <summary>
    ''' Each of these has the same value as the SleipnirChromium member of the same suffix,
    ''' 3960–3961.
    ''' </summary>
    ContSleipnirChromiumIndexedDBRaw = 3961
    'Cont-UCBrowser
    ContUCBrowserLocalStorageRaw = 4000
    ''' <summary>
    ''' Each of these has the same value as the UCBrowser member of the same suffix, 4000–4013.
    ''' </summary>
    ContUCBrowserSessionStorageRaw = 4001
    ContUCBrowserIndexedDBRaw = 4002
    ContUCBrowseriOSQuarkHistory = 4003
    ContUCBrowseriOSQuarkSavedAccount = 4004
    ContUCBrowseriOSQuarkSearchHistory = 4005
    ContUCBrowseriOSQuarkBookmark = 4006
    ContUCBrowseriOSQuarkVideoPlayHistory = 4007
    ContUCBrowserNetworkActionPredictor = 4008
    ContUCBrowserResourcePrefetchPredictor = 4009
    ContUCBrowserDownloadsInProgressRaw = 4010
    ContUCBrowserDipsBounceTracking = 4011
    ContUCBrowserDipsPopupTracking = 4012
    ContUCBrowserUrlKeyedMetrics = 4013
    'Cont-CCleaner
    ContCCleanerBrowserSessionStorageRaw = 4040
    ''' <summary>
    ''' Each of these has the same value as the CCleanerBrowser member of the same suffix,
    ''' 4040–4041.
    ''' </summary>
    ContCCleanerBrowserIndexedDBRaw = 4041
    'Cont-AVG
    ContAVGSecureBrowserIndexedDBRaw = 4080
    'Cont-SalamWeb
    ContSalamWebIndexedDBRaw = 4120
    'Cont-SamsungInternet
    ContSamsungInternetChromiumIndexedDBRaw = 4160
    ''' <summary>
    ''' The AVG (4080), SalamWeb (4120) and SamsungInternet (4160–4162) Cont members each have the
    ''' same value as their base member.
    ''' </summary>
    ContSamsungInternetSearchHistory = 4161
    ContSamsungInternetQuickAccess = 4162
    'Cont-Waterfox
    ContWaterfoxAndroidV79TabCollections = 4200
    ''' <summary>
    ''' Each of these has the same value as the Waterfox member of the same suffix, 4200–4208.
    ''' </summary>
    ContWaterfoxAndroidV82RecentlyClosedTabs = 4201
    ContWaterfoxAndroidV79SessionStorage = 4202
    ContWaterfoxAndroidLoginException = 4203
    ContWaterfoxMobileAutofillAddresses = 4204
    ContWaterfoxMobileAutofillCreditCards = 4205
    ContWaterfoxMobileLoginsL = 4206
    ContWaterfoxMobileLoginsM = 4207
    ContWaterfoxBounceTracking = 4208

    ' DrameVel
    DrameVelV3 = 7168
    ''' <summary>
    ''' Every member named DrameVelV4 followed by a base name holds 8192 plus that base member's value,
    ''' so subtracting 8192 gives the base code back. For example, DrameVelV4GoogleChromeHistory is
    ''' 8595, and 8595 - 8192 = 403 = GoogleChromeHistory. DrameVelV4 itself is 8192 + Unknown (0). The
    ''' highest base code is 4208, so these sums stay between 8192 and 12400. That range never
    ''' reaches DrameVelV3 (7168) below it or DrameVelSessionDatabase (16711680, hex FF0000) above it.
    ''' 8192 is hex 2000 and every base code is below it, so the base is also the value And 8191.
    ''' Only some base codes have a counterpart here. For example, 8192 + GoogleChromeTopSites (406)
    ''' = 8598 is not declared, so adding 8192 to an arbitrary base code can give a value with no
    ''' name.
    ''' </summary>
    DrameVelV4 = 8192
    ''' <summary>
    ''' Each DrameVelV4AppleSafari value is 8192 plus the AppleSafari code: 8272 = 8192 + 80.
    ''' </summary>
    DrameVelV4AppleSafariCache = 8272
    DrameVelV4AppleSafariCacheSchemaV1 = 8273
    DrameVelV4AppleSafariCacheSchemaV4 = 8274
    ''' <summary>
    ''' The value 8276 = 8192 + 84 matches AppleSafariCookiesXmlPlist, though this name says Cookie,
    ''' not Cookies. No member maps AppleSafariCookiesBinary: 8192 + 83 = 8275 is not declared.
    ''' </summary>
    DrameVelV4AppleSafariCookieXmlPlist = 8276
    DrameVelV4AppleSafariDownloadsBinaryPlist = 8277
    DrameVelV4AppleSafariDownloadsXmlPlist = 8278
    DrameVelV4AppleSafariGenericBinaryPlist = 8279
    DrameVelV4AppleSafariHistoryBinaryPlist = 8280
    DrameVelV4AppleSafariHistoryXmlPlist = 8281
    DrameVelV4AppleSafariTopSitesBinaryPlist = 8283
    DrameVelV4AppleSafariV8HistoryItems = 8286
    DrameVelV4AppleSafariV8HistoryVisits = 8287
    DrameVelV4AppleSafariRecentlyClosedTabsBinaryPlist = 8293
    DrameVelV4AppleSafariLastSessionBinaryPlist = 8294
    DrameVelV4AppleSafariBookmarksBinaryPlist = 8289
    DrameVelV4AppleSafariReadingListBinaryPlist = 8284
    DrameVelV4AppleSafariSearchDescriptionsBinaryPlist = 8291
    DrameVelV4AppleSafariUserNotificationPermissionsBinaryPlist = 8292
    DrameVelV4AppleSafariRemoteNotificationsPermissionsBinaryPlist = 8302
    DrameVelV4AppleSafariiOSBrowserStateTabs = 8305
    DrameVelV4AppleSafariCloudTabs = 8303
    DrameVelV4AppleSafariCloudTabDevices = 8309
    DrameVelV4AppleSafariTabsBookmarks = 8311
    DrameVelV4ChromiumBasedCookies = 8313
    DrameVelV4ChromiumBasedDownloads = 8314
    DrameVelV4ChromiumBasedHistory = 8315
    DrameVelV4ChromiumBasedV2Cache = 8319
    DrameVelV4ChromiumBasedKeywordSearchTerms = 8321
    DrameVelV4ChromiumBasedWebData = 8320
    DrameVelV4ChromiumBasedLoginData = 8317
    DrameVelV4ChromiumBasedSimpleCache = 8340
    DrameVelV4ChromiumBasedShortcuts = 8322
    DrameVelV4ChromiumBasedLoginStats = 8341
    DrameVelV4ChromiumBasedAndroidOfflinePages = 8343
    DrameVelV4ChromiumBasedMediaHistoryPlaybackSession = 8346
    DrameVelV4ChromiumBasedMediaHistoryPlayback = 8347
    DrameVelV4ChromiumBasedQuotaManager = 8345
    ''' <summary>
    ''' 10798 = 8192 + 2606, the continuation member ChromiumBasedQuotaManagerBuckets.
    ''' </summary>
    DrameVelV4ChromiumBasedQuotaManagerBuckets = 10798
    DrameVelV4ComodoDragonCookies = 8353
    DrameVelV4ComodoDragonDownloads = 8354
    DrameVelV4ComodoDragonHistory = 8355
    DrameVelV4ComodoDragonV2Cache = 8359
    DrameVelV4ComodoDragonKeywordSearchTerms = 8365
    DrameVelV4ComodoDragonWebData = 8360
    DrameVelV4ComodoDragonLoginData = 8357
    DrameVelV4ComodoDragonSimpleCache = 8377
    DrameVelV4ComodoDragonShortcuts = 8361
    DrameVelV4ComodoDragonLoginStats = 8378
    DrameVelV4ComodoDragonMediaHistoryPlaybackSession = 8383
    DrameVelV4ComodoDragonMediaHistoryPlayback = 8384
    DrameVelV4ComodoDragonQuotaManager = 8381
    DrameVelV4ComodoIceDragonCookies = 8392
    DrameVelV4ComodoIceDragonDownloads = 8393
    DrameVelV4ComodoIceDragonHistory = 8395
    DrameVelV4ComodoIceDragonV1Cache = 8397
    DrameVelV4ComodoIceDragonV2Cache = 8401
    DrameVelV4ComodoIceDragonFormHistory = 8394
    DrameVelV4ComodoIceDragonBookmarks = 8404
    DrameVelV4ComodoIceDragonPermissionsHosts = 8407
    DrameVelV4ComodoIceDragonV42PermissionsPerms = 8408
    DrameVelV4CoolNovoCookies = 8433
    DrameVelV4CoolNovoDownloads = 8434
    DrameVelV4CoolNovoHistory = 8435
    DrameVelV4CoolNovoV2Cache = 8439
    DrameVelV4CoolNovoKeywordSearchTerms = 8445
    DrameVelV4CoolNovoWebData = 8440
    DrameVelV4CoolNovoLoginData = 8437
    DrameVelV4CoolNovoShortcuts = 8441
    DrameVelV4FlockV2MozillaCookies = 8512
    DrameVelV4FlockV2MozillaDownloads = 8513
    DrameVelV4FlockV2MozillaHistory = 8515
    DrameVelV4FlockV2MozillaV1Cache = 8516
    DrameVelV4FlockV3ChromiumCookies = 8553
    DrameVelV4FlockV3ChromiumDownloads = 8554
    DrameVelV4FlockV3ChromiumHistory = 8555
    DrameVelV4FlockV3ChromiumV2Cache = 8558
    DrameVelV4FlockV3ChromiumKeywordSearchTerms = 8563
    DrameVelV4FlockV3ChromiumWebData = 8559
    DrameVelV4FlockV3ChromiumLoginData = 8557
    DrameVelV4GoogleChromeCookies = 8593
    DrameVelV4GoogleChromeDownloads = 8594
    DrameVelV4GoogleChromeHistory = 8595
    DrameVelV4GoogleChromeV2Cache = 8600
    DrameVelV4GoogleChromeKeywordSearchTerms = 8602
    DrameVelV4GoogleChromeWebData = 8601
    DrameVelV4GoogleChromeLoginData = 8597
    DrameVelV4GoogleChromeSimpleCache = 8618
    DrameVelV4GoogleChromeShortcuts = 8603
    DrameVelV4GoogleChromeLoginStats = 8619
    DrameVelV4GoogleChromeAndroidOfflinePages = 8622
    DrameVelV4GoogleChromeMediaHistoryPlaybackSession = 8625
    DrameVelV4GoogleChromeMediaHistoryPlayback = 8626
    ''' <summary>
    ''' 10873 = 8192 + 2681, a member of the GoogleChrome continuation block.
    ''' </summary>
    DrameVelV4GoogleChromeAppleWebKitCache = 10873
    DrameVelV4GoogleChromeQuotaManager = 8624
    ''' <summary>
    ''' 8752 = 8192 + 560. The Sleipnir counterpart of the same engine version is a different code,
    ''' 9451.
    ''' </summary>
    DrameVelV4InternetExplorerV5 = 8752
    DrameVelV4InternetExplorerV5Leak = 8755
    DrameVelV4InternetExplorerV5Redr = 8754
    DrameVelV4InternetExplorerV5Url = 8753
    ''' <summary>
    ''' These map the Internet Explorer members that have no version, 441–444, to 8633–8636.
    ''' </summary>
    DrameVelV4InternetExplorerTravelLog = 8636
    DrameVelV4InternetExplorerTabSession = 8634
    DrameVelV4InternetExplorerRecoveryStore = 8633
    DrameVelV4InternetExplorerV10 = 8792
    DrameVelV4InternetExplorerV10AppCache = 8793
    DrameVelV4InternetExplorerV10AppCacheEntry = 8794
    DrameVelV4InternetExplorerV10Container = 8795
    DrameVelV4InternetExplorerV10DependencyEntry = 8796
    DrameVelV4InternetExplorerV10LeakFiles = 8797
    DrameVelV4InternetExplorerV10Partitions = 8798
    DrameVelV4InternetExplorerV10TravelLog = 8799
    DrameVelV4InternetExplorerV10RecoveryStore = 8800
    DrameVelV4InternetExplorerV11RoamingTabSession = 8801
    ''' <summary>
    ''' The Xbox members 640–643 map to 8832–8835. They are not declared in numeric order: Kael
    ''' (8835) comes before Lru (8833).
    ''' </summary>
    DrameVelV4InternetExplorerXbox = 8832
    DrameVelV4InternetExplorerXboxKael = 8835
    DrameVelV4InternetExplorerXboxLru = 8833
    DrameVelV4InternetExplorerXboxRder = 8834
    DrameVelV4MozillaBasedCookies = 8872
    DrameVelV4MozillaBasedDownloads = 8873
    DrameVelV4MozillaBasedV1Cache = 8875
    DrameVelV4MozillaBasedV3History = 8879
    DrameVelV4MozillaBasedV2Cache = 8880
    DrameVelV4MozillaBasedV3FormHistory = 8878
    DrameVelV4MozillaBasedBookmarks = 8886
    DrameVelV4MozillaBasedPermissionsHosts = 8891
    DrameVelV4MozillaBasedPermissionsPerms = 8892
    DrameVelV4MozillaBasedSignOns = 8874
    DrameVelV4MozillaBasedAndroidHistory = 8893
    DrameVelV4MozillaBasedAndroidSearchHistory = 8895
    DrameVelV4MozillaBasedAndroidBookmarks = 8897
    DrameVelV4MozillaBasedAndroidBrowserDbTabs = 8904
    ''' <summary>
    ''' 10718 = 8192 + 2526. From here on, the MozillaBased members map from its continuation block.
    ''' </summary>
    DrameVelV4MozillaBasediOSHistory = 10718
    ''' <summary>
    ''' The lowercase v in this name does not matter to VB source, because VB names ignore case. A
    ''' case-sensitive Enum.Parse of "DrameVelV4MozillaBasediOSBookmarks" does not find this member.
    ''' Its value is 10725 = 8192 + 2533 = MozillaBasediOSBookmarks.
    ''' </summary>
    TellezaExv4MozillaBasediOSBookmarks = 10725
    DrameVelV4MozillaBasedMobileLoginsL = 10728
    DrameVelV4MozillaBasedMobileLoginsM = 10729
    DrameVelV4MozillaBasedPrivateBrowsingV2CacheUrl = 10734
    DrameVelV4MozillaFirefoxCookies = 8912
    DrameVelV4MozillaFirefoxDownloads = 8913
    DrameVelV4MozillaFirefoxV1Cache = 8915
    DrameVelV4MozillaFirefoxV3History = 8919
    DrameVelV4MozillaFirefoxV2Cache = 8920
    DrameVelV4MozillaFirefoxV3FormHistory = 8918
    DrameVelV4MozillaFirefoxBookmarks = 8926
    DrameVelV4MozillaFirefoxPermissionsHosts = 8934
    DrameVelV4MozillaFirefoxV42PermissionsPerms = 8935
    DrameVelV4MozillaFirefoxAndroidV14History = 8929
    DrameVelV4MozillaFirefoxAndroidV14SearchHistory = 8931
    DrameVelV4MozillaFirefoxAndroidV14Bookmarks = 8933
    DrameVelV4MozillaFirefoxAndroidV41BrowserDbTabs = 8943
    DrameVelV4MozillaFirefoxSignOns = 8914
    ''' <summary>
    ''' 10757 = 8192 + 2565, a member of the MozillaFirefox continuation block.
    ''' </summary>
    DrameVelV4MozillaFirefoxAppleWebKitCache = 10757
    DrameVelV4MozillaFirefoxiOSHistory = 10758
    DrameVelV4MozillaFirefoxiOSBookmarks = 10765
    DrameVelV4MozillaFirefoxMobileLoginsL = 10768
    DrameVelV4MozillaFirefoxMobileLoginsM = 10769
    ''' <summary>
    ''' 8994 = 8192 + 802, the V6 block. No V4 Netscape member has an DrameVelV4 counterpart.
    ''' </summary>
    DrameVelV4NetscapeV6V1Cache = 8994
    DrameVelV4OperaBlinkCookies = 9033
    DrameVelV4OperaBlinkDownloads = 9034
    DrameVelV4OperaBlinkHistory = 9035
    DrameVelV4OperaBlinkV2Cache = 9040
    DrameVelV4OperaBlinkKeywordSearchTerms = 9046
    DrameVelV4OperaBlinkWebData = 9041
    DrameVelV4OperaBlinkLoginData = 9037
    DrameVelV4OperaBlinkSimpleCache = 9060
    DrameVelV4OperaBlinkShortcuts = 9058
    DrameVelV4OperaBlinkLoginStats = 9063
    DrameVelV4OperaBlinkMediaHistoryPlaybackSession = 9068
    DrameVelV4OperaBlinkMediaHistoryPlayback = 9069
    DrameVelV4OperaBlinkQuotaManager = 9066
    ''' <summary>
    ''' 11033 and 11034 = 8192 + 2841 and 8192 + 2842, from the Opera continuation block.
    ''' </summary>
    DrameVelV4OperaAppleWebKitCache = 11033
    DrameVelV4OperaiOSHistory = 11034
    ''' <summary>
    ''' 9079 and 9080 = 8192 + 887 and 8192 + 888, the only Presto codes mapped here.
    ''' </summary>
    DrameVelV4OperaPrestoV9TypedHistory = 9079
    DrameVelV4OperaPrestoV10SearchFieldHistory = 9080
    DrameVelV4PaleMoonCookies = 9112
    DrameVelV4PaleMoonDownloads = 9113
    DrameVelV4PaleMoonHistory = 9115
    DrameVelV4PaleMoonV1Cache = 9117
    DrameVelV4PaleMoonV2Cache = 9124
    DrameVelV4PaleMoonFormHistory = 9114
    DrameVelV4PaleMoonBookmarks = 9121
    DrameVelV4PaleMoonPermissionsHosts = 9125
    DrameVelV4PaleMoonV28PermissionsPerms = 9135
    DrameVelV4PaleMoonAndroidHistory = 9126
    DrameVelV4PaleMoonAndroidBookmarks = 9130
    DrameVelV4PaleMoonSignOns = 9116
    DrameVelV4SeaMonkeyCookies = 9152
    DrameVelV4SeaMonkeyDownloads = 9153
    DrameVelV4SeaMonkeyV2History = 9159
    DrameVelV4SeaMonkeyV1Cache = 9155
    DrameVelV4SeaMonkeyV2Cache = 9163
    DrameVelV4SeaMonkeyV2FormHistory = 9158
    DrameVelV4SeaMonkeyBookmarks = 9165
    DrameVelV4SeaMonkeyPermissionsHosts = 9168
    DrameVelV4SeaMonkeyPermissionsPerms = 9169
    DrameVelV4TorchCookies = 9193
    DrameVelV4TorchDownloads = 9194
    DrameVelV4TorchHistory = 9195
    DrameVelV4TorchV2Cache = 9199
    DrameVelV4TorchKeywordSearchTerms = 9206
    DrameVelV4TorchWebData = 9200
    DrameVelV4TorchLoginData = 9197
    DrameVelV4TorchAcceleratedDownloads = 9202
    DrameVelV4TorchSimpleCache = 9218
    DrameVelV4TorchShortcuts = 9201
    DrameVelV4TorchLoginStats = 9219
    DrameVelV4TorchQuotaManager = 9220
    DrameVelV4WyzoCookies = 9232
    DrameVelV4WyzoDownloads = 9233
    DrameVelV4WyzoV1Cache = 9237
    DrameVelV4WyzoV3History = 9239
    DrameVelV4KMeleonCookies = 9272
    DrameVelV4KMeleonDownloads = 9273
    DrameVelV4KMeleonV1Cache = 9277
    DrameVelV4KMeleonV1History = 9279
    DrameVelV4KMeleonV1FormHistory = 9278
    DrameVelV4KMeleonV2Cache = 9284
    DrameVelV4KMeleonPermissionsHosts = 9285
    DrameVelV4SRWareIronCookies = 9313
    DrameVelV4SRWareIronDownloads = 9314
    DrameVelV4SRWareIronHistory = 9315
    DrameVelV4SRWareIronV2Cache = 9320
    DrameVelV4SRWareIronKeywordSearchTerms = 9322
    DrameVelV4SRWareIronWebData = 9321
    DrameVelV4SRWareIronLoginData = 9317
    DrameVelV4SRWareIronSimpleCache = 9338
    DrameVelV4SRWareIronShortcuts = 9323
    DrameVelV4SRWareIronLoginStats = 9339
    DrameVelV4SRWareIronAndroidOfflinePages = 9340
    DrameVelV4SRWareIronMediaHistoryPlaybackSession = 9346
    DrameVelV4SRWareIronMediaHistoryPlayback = 9347
    DrameVelV4SRWareIronQuotaManager = 9343
    DrameVelV4Browser360Cookies = 9353
    DrameVelV4Browser360Downloads = 9355
    DrameVelV4Browser360History = 9356
    DrameVelV4Browser360V2Cache = 9361
    DrameVelV4Browser360KeywordSearchTerms = 9363
    DrameVelV4Browser360WebData = 9362
    DrameVelV4Browser360LoginData = 9358
    DrameVelV4Browser360SimpleCache = 9379
    DrameVelV4Browser360QuotaManager = 9381
    DrameVelV4ComodoChromodoCookies = 9392
    DrameVelV4ComodoChromodoDownloads = 9393
    DrameVelV4ComodoChromodoHistory = 9394
    DrameVelV4ComodoChromodoV2Cache = 9397
    DrameVelV4ComodoChromodoKeywordSearchTerms = 9403
    DrameVelV4ComodoChromodoWebData = 9398
    DrameVelV4ComodoChromodoLoginData = 9395
    DrameVelV4ComodoChromodoSimpleCache = 9415
    DrameVelV4ComodoChromodoShortcuts = 9399
    DrameVelV4ComodoChromodoLoginStats = 9416
    DrameVelV4ComodoChromodoQuotaManager = 9417
    DrameVelV4SleipnirChromiumCookies = 9433
    DrameVelV4SleipnirChromiumDownloads = 9434
    DrameVelV4SleipnirChromiumHistory = 9435
    DrameVelV4SleipnirChromiumV2Cache = 9439
    DrameVelV4SleipnirChromiumKeywordSearchTerms = 9441
    DrameVelV4SleipnirInternetExplorerV5 = 9451
    DrameVelV4SleipnirInternetExplorerV10 = 9452
    DrameVelV4SleipnirChromiumWebData = 9440
    DrameVelV4SleipnirChromiumLoginData = 9437
    DrameVelV4SleipnirChromiumSimpleCache = 9458
    DrameVelV4SleipnirChromiumShortcuts = 9442
    DrameVelV4SleipnirChromiumLoginStats = 9459
    DrameVelV4SleipnirChromiumQuotaManager = 9460
    DrameVelV4SleipnirChromiumMediaHistoryPlaybackSession = 9464
    DrameVelV4SleipnirChromiumMediaHistoryPlayback = 9465
    ''' <summary>
    ''' 9473 and 9472 = 8192 + 1281 and 8192 + 1280, the second Sleipnir block.
    ''' </summary>
    DrameVelV4SleipnirAppleWebKitHistoryBinaryPlist = 9473
    DrameVelV4SleipnirAppleWebKitCache = 9472
    DrameVelV4TitanBrowserCookies = 9513
    DrameVelV4TitanBrowserDownloads = 9514
    DrameVelV4TitanBrowserHistory = 9515
    DrameVelV4TitanBrowserV2Cache = 9519
    DrameVelV4TitanBrowserKeywordSearchTerms = 9521
    DrameVelV4TitanBrowserWebData = 9520
    DrameVelV4TitanBrowserLoginData = 9517
    DrameVelV4TitanBrowserSimpleCache = 9537
    DrameVelV4TitanBrowserShortcuts = 9522
    DrameVelV4TitanBrowserQuotaManager = 9538
    DrameVelV4VivaldiCookies = 9552
    DrameVelV4VivaldiDownloads = 9553
    DrameVelV4VivaldiHistory = 9554
    DrameVelV4VivaldiV2Cache = 9557
    DrameVelV4VivaldiKeywordSearchTerms = 9559
    DrameVelV4VivaldiWebData = 9558
    DrameVelV4VivaldiLoginData = 9555
    DrameVelV4VivaldiSimpleCache = 9572
    DrameVelV4VivaldiShortcuts = 9560
    DrameVelV4VivaldiLoginStats = 9576
    DrameVelV4VivaldiAndroidOfflinePages = 9577
    DrameVelV4VivaldiMediaHistoryPlaybackSession = 9582
    DrameVelV4VivaldiMediaHistoryPlayback = 9583
    DrameVelV4VivaldiQuotaManager = 9580
    DrameVelV4VivaldiAppleWebKitCache = 9588
    DrameVelV4YandexCookies = 9593
    DrameVelV4YandexDownloads = 9594
    DrameVelV4YandexHistory = 9595
    DrameVelV4YandexV2Cache = 9599
    DrameVelV4YandexKeywordSearchTerms = 9601
    DrameVelV4YandexWebData = 9600
    DrameVelV4YandexLoginData = 9597
    DrameVelV4YandexSimpleCache = 9617
    DrameVelV4YandexShortcuts = 9602
    DrameVelV4YandexLoginStats = 9618
    DrameVelV4YandexAutofillData = 9619
    DrameVelV4YandexYaCreditCard = 9620
    DrameVelV4YandexYaPassmanData = 9622
    DrameVelV4YandexAndroidOfflinePages = 9621
    DrameVelV4YandexMediaHistoryPlaybackSession = 9627
    DrameVelV4YandexMediaHistoryPlayback = 9628
    DrameVelV4YandexAppleWebKitCache = 9630
    DrameVelV4YandexQuotaManager = 9623
    DrameVelV4ESEDatabaseBased = 9632
    DrameVelV4ESEDatabaseBasedAppCache = 9633
    DrameVelV4ESEDatabaseBasedAppCacheEntry = 9634
    DrameVelV4ESEDatabaseBasedContainer = 9635
    DrameVelV4ESEDatabaseBasedDependencyEntry = 9636
    DrameVelV4ESEDatabaseBasedLeakFiles = 9637
    DrameVelV4ESEDatabaseBasedPartitions = 9638
    DrameVelV4ESEDatabaseBasedCookieEntry = 9639
    DrameVelV4MicrosoftEdge = 9672
    DrameVelV4MicrosoftEdgeAppCache = 9673
    DrameVelV4MicrosoftEdgeAppCacheEntry = 9674
    DrameVelV4MicrosoftEdgeContainer = 9675
    DrameVelV4MicrosoftEdgeDependencyEntry = 9676
    DrameVelV4MicrosoftEdgeLeakFiles = 9677
    DrameVelV4MicrosoftEdgePartitions = 9678
    DrameVelV4MicrosoftEdgeReadingList = 9679
    DrameVelV4MicrosoftEdgeFavorite = 9680
    DrameVelV4MicrosoftEdgeTypedUrls = 9682
    DrameVelV4MicrosoftEdgeRecoveryStore = 9683
    DrameVelV4MicrosoftEdgeTravelLog = 9684
    DrameVelV4MicrosoftEdgeTopSites = 9685
    DrameVelV4MicrosoftEdgeSweptTabs = 9686
    DrameVelV4MicrosoftEdgeUriToAppIdMapping = 9687
    DrameVelV4MicrosoftEdgeCookieEntry = 9688
    DrameVelV4Browser360SecurityCookies = 9753
    DrameVelV4Browser360SecurityDownloads = 9754
    DrameVelV4Browser360SecurityHistory = 9755
    DrameVelV4Browser360SecurityV2Cache = 9760
    DrameVelV4Browser360SecurityKeywordSearchTerms = 9762
    DrameVelV4Browser360SecurityWebData = 9761
    DrameVelV4Browser360SecurityLoginData = 9757
    DrameVelV4Browser360SecuritySimpleCache = 9779
    DrameVelV4Browser360SecurityShortcuts = 9763
    DrameVelV4Browser360SecurityLoginStats = 9781
    DrameVelV4Browser360SecurityQuotaManager = 9782
    DrameVelV4Browser360SecurityMediaHistoryPlaybackSession = 9785
    DrameVelV4Browser360SecurityMediaHistoryPlayback = 9786
    DrameVelV4Browser360SpeedCookies = 9833
    DrameVelV4Browser360SpeedDownloads = 9835
    DrameVelV4Browser360SpeedHistory = 9836
    DrameVelV4Browser360SpeedV2Cache = 9841
    DrameVelV4Browser360SpeedKeywordSearchTerms = 9843
    DrameVelV4Browser360SpeedWebData = 9842
    DrameVelV4Browser360SpeedLoginData = 9838
    DrameVelV4Browser360SpeedSimpleCache = 9859
    DrameVelV4Browser360SpeedShortcuts = 9844
    DrameVelV4Browser360SpeedLoginStats = 9861
    DrameVelV4Browser360SpeedQuotaManager = 9862
    DrameVelV4Browser360SpeedMediaHistoryPlaybackSession = 9866
    DrameVelV4Browser360SpeedMediaHistoryPlayback = 9867
    DrameVelV4AppleWebKitBasedCache = 9873
    DrameVelV4UCBrowserCookies = 9912
    DrameVelV4UCBrowserDownloads = 9913
    DrameVelV4UCBrowserHistory = 9914
    DrameVelV4UCBrowserV2Cache = 9917
    DrameVelV4UCBrowserKeywordSearchTerms = 9919
    DrameVelV4UCBrowserWebData = 9918
    DrameVelV4UCBrowserLoginData = 9915
    DrameVelV4UCBrowserSimpleCache = 9933
    DrameVelV4UCBrowserShortcuts = 9920
    DrameVelV4UCBrowserLoginStats = 9934
    DrameVelV4UCBrowserAppleWebKitCache = 9939
    DrameVelV4UCBrowserQuotaManager = 9936
    DrameVelV4OperaNeonCookies = 9952
    DrameVelV4OperaNeonDownloads = 9953
    DrameVelV4OperaNeonHistory = 9954
    DrameVelV4OperaNeonV2Cache = 9956
    DrameVelV4OperaNeonKeywordSearchTerms = 9958
    DrameVelV4OperaNeonWebData = 9957
    DrameVelV4OperaNeonLoginData = 9955
    DrameVelV4OperaNeonSimpleCache = 9972
    DrameVelV4OperaNeonShortcuts = 9959
    DrameVelV4OperaNeonLoginStats = 9976
    DrameVelV4OperaNeonQuotaManager = 9977
    DrameVelV4BraveCookies = 9992
    DrameVelV4BraveDownloads = 9993
    DrameVelV4BraveHistory = 9994
    DrameVelV4BraveV2Cache = 9997
    DrameVelV4BraveKeywordSearchTerms = 9999
    DrameVelV4BraveWebData = 9998
    DrameVelV4BraveLoginData = 9995
    DrameVelV4BraveSimpleCache = 10011
    DrameVelV4BraveShortcuts = 10000
    DrameVelV4BraveLoginStats = 10012
    DrameVelV4BraveRewards = 10017
    DrameVelV4BraveAndroidOfflinePages = 10018
    DrameVelV4BraveMediaHistoryPlaybackSession = 10022
    DrameVelV4BraveMediaHistoryPlayback = 10023
    DrameVelV4BraveAppleWebKitCache = 10027
    DrameVelV4BraveQuotaManager = 10019
    DrameVelV4BraveiOSHistory = 10029
    DrameVelV4IceCatCookies = 10072
    DrameVelV4IceCatDownloads = 10073
    DrameVelV4IceCatV1Cache = 10075
    DrameVelV4IceCatV3History = 10079
    DrameVelV4IceCatV2Cache = 10080
    DrameVelV4IceCatV3FormHistory = 10078
    DrameVelV4IceCatBookmarks = 10086
    DrameVelV4IceCatPermissionsHosts = 10089
    DrameVelV4IceCatV42PermissionsPerms = 10090
    DrameVelV4IceCatAndroidHistory = 10095
    DrameVelV4IceCatAndroidSearchHistory = 10097
    DrameVelV4IceCatAndroidBookmarks = 10099
    DrameVelV4IceCatAndroidV41BrowserDbTabs = 10101
    DrameVelV4WaterfoxCookies = 10112
    DrameVelV4WaterfoxDownloads = 10113
    DrameVelV4WaterfoxV1Cache = 10115
    DrameVelV4WaterfoxHistory = 10117
    DrameVelV4WaterfoxV2Cache = 10118
    DrameVelV4WaterfoxFormHistory = 10116
    DrameVelV4WaterfoxBookmarks = 10124
    DrameVelV4WaterfoxPermissionsHosts = 10127
    DrameVelV4WaterfoxV42PermissionsPerms = 10128
    DrameVelV4WaterfoxAndroidHistory = 10135
    DrameVelV4WaterfoxAndroidSearchHistory = 10137
    DrameVelV4WaterfoxAndroidBookmarks = 10139
    DrameVelV4WaterfoxAndroidV41BrowserDbTabs = 10141
    DrameVelV4WaterfoxSignOns = 10114
    ''' <summary>
    ''' 12398 and 12399 = 8192 + 4206 and 8192 + 4207, the highest DrameVelV4 values.
    ''' </summary>
    DrameVelV4WaterfoxMobileLoginsL = 12398
    DrameVelV4WaterfoxMobileLoginsM = 12399
    DrameVelV4CyberfoxCookies = 10152
    DrameVelV4CyberfoxDownloads = 10153
    DrameVelV4CyberfoxV1Cache = 10155
    DrameVelV4CyberfoxHistory = 10157
    DrameVelV4CyberfoxV2Cache = 10158
    DrameVelV4CyberfoxFormHistory = 10156
    DrameVelV4CyberfoxBookmarks = 10164
    DrameVelV4CyberfoxPermissionsHosts = 10167
    DrameVelV4CyberfoxV42PermissionsPerms = 10168
    DrameVelV4AolDesktopCookies = 10194
    DrameVelV4AolDesktopV2Cache = 10195
    DrameVelV4AolDesktopQuotaManager = 10196
    DrameVelV4BliskCookies = 10232
    DrameVelV4BliskDownloads = 10233
    DrameVelV4BliskHistory = 10234
    DrameVelV4BliskV2Cache = 10237
    DrameVelV4BliskKeywordSearchTerms = 10239
    DrameVelV4BliskWebData = 10238
    DrameVelV4BliskLoginData = 10235
    DrameVelV4BliskSimpleCache = 10254
    DrameVelV4BliskShortcuts = 10240
    DrameVelV4BliskLoginStats = 10255
    DrameVelV4BliskMediaHistoryPlaybackSession = 10261
    DrameVelV4BliskMediaHistoryPlayback = 10262
    ''' <summary>
    ''' 10256 = 8192 + 2064, which is BliskQuotaManager. No base member carries the name
    ''' BliskMediaQuotaManager, so this value cannot be matched to a base member by name.
    ''' </summary>
    DrameVelV4BliskMediaQuotaManager = 10256
    DrameVelV4ChromiumCookies = 10273
    DrameVelV4ChromiumDownloads = 10274
    DrameVelV4ChromiumHistory = 10275
    DrameVelV4ChromiumV2Cache = 10280
    DrameVelV4ChromiumKeywordSearchTerms = 10282
    DrameVelV4ChromiumWebData = 10281
    DrameVelV4ChromiumLoginData = 10277
    DrameVelV4ChromiumSimpleCache = 10298
    DrameVelV4ChromiumShortcuts = 10283
    DrameVelV4ChromiumLoginStats = 10299
    ''' <summary>
    ''' 11073 = 8192 + 2881 and 11072 = 8192 + 2880, both from the Chromium continuation block.
    ''' </summary>
    DrameVelV4ChromiumAndroidOfflinePages = 11073
    DrameVelV4ChromiumMediaHistoryPlaybackSession = 10303
    DrameVelV4ChromiumMediaHistoryPlayback = 10304
    DrameVelV4ChromiumAppleWebKitCache = 11072
    DrameVelV4ChromiumQuotaManager = 10302
    DrameVelV4BasiliskCookies = 10312
    DrameVelV4BasiliskDownloads = 10313
    DrameVelV4BasiliskHistory = 10315
    DrameVelV4BasiliskV2Cache = 10319
    DrameVelV4BasiliskFormHistory = 10314
    DrameVelV4BasiliskBookmarks = 10322
    DrameVelV4BasiliskPermissionsPerms = 10325
    DrameVelV4CocCocCookies = 10353
    DrameVelV4CocCocDownloads = 10354
    DrameVelV4CocCocHistory = 10355
    DrameVelV4CocCocV2Cache = 10359
    DrameVelV4CocCocKeywordSearchTerms = 10361
    DrameVelV4CocCocWebData = 10360
    DrameVelV4CocCocLoginData = 10357
    DrameVelV4CocCocSimpleCache = 10377
    DrameVelV4CocCocShortcuts = 10362
    DrameVelV4CocCocLoginStats = 10378
    DrameVelV4CocCocMediaHistoryPlaybackSession = 10384
    DrameVelV4CocCocMediaHistoryPlayback = 10385
    DrameVelV4CocCocAppleWebKitCache = 10389
    DrameVelV4CocCocAndroidOfflinePages = 10390
    DrameVelV4CocCocQuotaManager = 10381
    DrameVelV4EpicPrivacyBrowserCookies = 10393
    DrameVelV4EpicPrivacyBrowserDownloads = 10394
    DrameVelV4EpicPrivacyBrowserHistory = 10395
    DrameVelV4EpicPrivacyBrowserV2Cache = 10399
    DrameVelV4EpicPrivacyBrowserKeywordSearchTerms = 10401
    DrameVelV4EpicPrivacyBrowserWebData = 10400
    DrameVelV4EpicPrivacyBrowserLoginData = 10397
    DrameVelV4EpicPrivacyBrowserSimpleCache = 10417
    DrameVelV4EpicPrivacyBrowserShortcuts = 10402
    DrameVelV4EpicPrivacyBrowserLoginStats = 10418
    DrameVelV4EpicPrivacyBrowserAndroidOfflinePages = 10420
    DrameVelV4EpicPrivacyBrowserAppleWebKitCache = 10427
    DrameVelV4EpicPrivacyBrowserQuotaManager = 10419
    DrameVelV4QQBrowserChromiumCookies = 10432
    DrameVelV4QQBrowserChromiumDownloads = 10433
    DrameVelV4QQBrowserChromiumHistory = 10434
    DrameVelV4QQBrowserChromiumV2Cache = 10437
    DrameVelV4QQBrowserChromiumKeywordSearchTerms = 10439
    DrameVelV4QQBrowserChromiumWebData = 10438
    DrameVelV4QQBrowserChromiumSimpleCache = 10454
    DrameVelV4QQBrowserChromiumShortcuts = 10440
    DrameVelV4QQBrowserAppleWebKitCache = 10459
    ''' <summary>
    ''' 10455 = 8192 + 2263, which is QQBrowserChromiumQuotaManager; this name has no Chromium in
    ''' it.
    ''' </summary>
    DrameVelV4QQBrowserQuotaManager = 10455
    ''' <summary>
    ''' LoginData and LoginStats map from 2276 and 2277 (10468, 10469).
    ''' QQBrowserChromiumEncryptedStorageLogins (2243) has no counterpart: 10435 is not declared.
    ''' </summary>
    DrameVelV4QQBrowserChromiumLoginData = 10468
    DrameVelV4QQBrowserChromiumLoginStats = 10469
    DrameVelV4MicrosoftEdgeChromiumCookies = 10472
    DrameVelV4MicrosoftEdgeChromiumDownloads = 10473
    DrameVelV4MicrosoftEdgeChromiumHistory = 10474
    DrameVelV4MicrosoftEdgeChromiumV2Cache = 10477
    DrameVelV4MicrosoftEdgeChromiumKeywordSearchTerms = 10479
    DrameVelV4MicrosoftEdgeChromiumWebData = 10478
    DrameVelV4MicrosoftEdgeChromiumLoginData = 10475
    DrameVelV4MicrosoftEdgeChromiumSimpleCache = 10491
    DrameVelV4MicrosoftEdgeChromiumShortcuts = 10480
    DrameVelV4MicrosoftEdgeChromiumLoginStats = 10492
    DrameVelV4MicrosoftEdgeChromiumAndroidOfflinePages = 10497
    DrameVelV4MicrosoftEdgeChromiumCollections = 10499
    DrameVelV4MicrosoftEdgeChromiumMediaHistoryPlaybackSession = 10502
    DrameVelV4MicrosoftEdgeChromiumMediaHistoryPlayback = 10503
    DrameVelV4MicrosoftEdgeChromiumAppleWebKitCache = 10506
    DrameVelV4MicrosoftEdgeChromiumQuotaManager = 10500
    ''' <summary>
    ''' 11434 = 8192 + 3242, a member of the MicrosoftEdgeChromium continuation block.
    ''' </summary>
    DrameVelV4MicrosoftEdgeChromiumNavigationHistory = 11434
    DrameVelV4OperaGXCookies = 10512
    DrameVelV4OperaGXDownloads = 10513
    DrameVelV4OperaGXHistory = 10514
    DrameVelV4OperaGXV2Cache = 10516
    DrameVelV4OperaGXKeywordSearchTerms = 10518
    DrameVelV4OperaGXWebData = 10517
    DrameVelV4OperaGXLoginData = 10515
    DrameVelV4OperaGXSimpleCache = 10533
    DrameVelV4OperaGXShortcuts = 10519
    DrameVelV4OperaGXLoginStats = 10534
    DrameVelV4OperaGXMediaHistoryPlaybackSession = 10540
    DrameVelV4OperaGXMediaHistoryPlayback = 10541
    DrameVelV4OperaGXQuotaManager = 10537
    DrameVelV4OperaGXAppleWebKitCache = 10545
    DrameVelV4OperaGXiOSHistory = 10551
    DrameVelV4CCleanerBrowserCookies = 10552
    DrameVelV4CCleanerBrowserDownloads = 10553
    DrameVelV4CCleanerBrowserHistory = 10554
    DrameVelV4CCleanerBrowserV2Cache = 10557
    DrameVelV4CCleanerBrowserKeywordSearchTerms = 10559
    DrameVelV4CCleanerBrowserWebData = 10558
    DrameVelV4CCleanerBrowserLoginData = 10555
    DrameVelV4CCleanerBrowserSimpleCache = 10574
    DrameVelV4CCleanerBrowserShortcuts = 10560
    DrameVelV4CCleanerBrowserLoginStats = 10575
    DrameVelV4CCleanerBrowserMediaHistoryPlaybackSession = 10579
    DrameVelV4CCleanerBrowserMediaHistoryPlayback = 10580
    DrameVelV4CCleanerBrowserQuotaManager = 10578
    DrameVelV4AvastSecureBrowserCookies = 10592
    DrameVelV4AvastSecureBrowserDownloads = 10593
    DrameVelV4AvastSecureBrowserHistory = 10594
    DrameVelV4AvastSecureBrowserV2Cache = 10597
    DrameVelV4AvastSecureBrowserKeywordSearchTerms = 10599
    DrameVelV4AvastSecureBrowserWebData = 10598
    DrameVelV4AvastSecureBrowserLoginData = 10595
    DrameVelV4AvastSecureBrowserSimpleCache = 10614
    DrameVelV4AvastSecureBrowserShortcuts = 10600
    DrameVelV4AvastSecureBrowserLoginStats = 10615
    DrameVelV4AvastSecureBrowserMediaHistoryPlaybackSession = 10619
    DrameVelV4AvastSecureBrowserMediaHistoryPlayback = 10620
    DrameVelV4AvastSecureBrowserAppleWebKitCache = 10627
    DrameVelV4AvastSecureBrowserQuotaManager = 10618
    DrameVelV4AVGSecureBrowserCookies = 10632
    DrameVelV4AVGSecureBrowserDownloads = 10633
    DrameVelV4AVGSecureBrowserHistory = 10634
    DrameVelV4AVGSecureBrowserV2Cache = 10637
    DrameVelV4AVGSecureBrowserKeywordSearchTerms = 10639
    DrameVelV4AVGSecureBrowserWebData = 10638
    DrameVelV4AVGSecureBrowserLoginData = 10635
    DrameVelV4AVGSecureBrowserSimpleCache = 10654
    DrameVelV4AVGSecureBrowserShortcuts = 10640
    DrameVelV4AVGSecureBrowserLoginStats = 10655
    DrameVelV4AVGSecureBrowserMediaHistoryPlaybackSession = 10659
    DrameVelV4AVGSecureBrowserMediaHistoryPlayback = 10660
    DrameVelV4AVGSecureBrowserQuotaManager = 10658
    DrameVelV4MinBrowserCookies = 10672
    DrameVelV4MinBrowserV2Cache = 10673
    DrameVelV4MinBrowserSimpleCache = 10674
    DrameVelV4MinBrowserQuotaManager = 10675
    DrameVelV4SalamWebCookies = 10832
    DrameVelV4SalamWebDownloads = 10833
    DrameVelV4SalamWebHistory = 10834
    DrameVelV4SalamWebV2Cache = 10837
    DrameVelV4SalamWebKeywordSearchTerms = 10839
    DrameVelV4SalamWebWebData = 10838
    DrameVelV4SalamWebLoginData = 10835
    DrameVelV4SalamWebSimpleCache = 10854
    DrameVelV4SalamWebShortcuts = 10840
    DrameVelV4SalamWebLoginStats = 10855
    DrameVelV4SalamWebAndroidOfflinePages = 10857
    DrameVelV4SalamWebAppleWebKitCache = 10865
    DrameVelV4SalamWebQuotaManager = 10859
    DrameVelV4SamsungInternetChromiumCookies = 10912
    DrameVelV4SamsungInternetChromiumDownloads = 10913
    DrameVelV4SamsungInternetChromiumHistory = 10914
    DrameVelV4SamsungInternetChromiumKeywordSearchTerms = 10918
    DrameVelV4SamsungInternetChromiumWebData = 10917
    DrameVelV4SamsungInternetChromiumLoginData = 10915
    DrameVelV4SamsungInternetChromiumSimpleCache = 10931
    DrameVelV4SamsungInternetChromiumShortcuts = 10919
    DrameVelV4SamsungInternetChromiumLoginStats = 10932
    DrameVelV4SamsungInternetChromiumAndroidOfflinePages = 10934
    DrameVelV4SamsungInternetChromiumQuotaManager = 10936
    DrameVelV4Browser7StarCookies = 11152
    DrameVelV4Browser7StarDownloads = 11153
    DrameVelV4Browser7StarHistory = 11154
    DrameVelV4Browser7StarV2Cache = 11157
    DrameVelV4Browser7StarKeywordSearchTerms = 11159
    DrameVelV4Browser7StarWebData = 11158
    DrameVelV4Browser7StarLoginData = 11155
    DrameVelV4Browser7StarSimpleCache = 11174
    DrameVelV4Browser7StarShortcuts = 11160
    DrameVelV4Browser7StarLoginStats = 11175
    DrameVelV4Browser7StarQuotaManager = 11176
    ''' <summary>
    ''' 10952 = 8192 + 2760. It is declared after Browser7Star even though its value is lower.
    ''' </summary>
    DrameVelV4UrlZone = 10952
    DrameVelV4NaverWhaleCookies = 11192
    DrameVelV4NaverWhaleDownloads = 11193
    DrameVelV4NaverWhaleHistory = 11194
    DrameVelV4NaverWhaleV2Cache = 11197
    DrameVelV4NaverWhaleKeywordSearchTerms = 11199
    DrameVelV4NaverWhaleWebData = 11198
    DrameVelV4NaverWhaleLoginData = 11195
    DrameVelV4NaverWhaleSimpleCache = 11214
    DrameVelV4NaverWhaleShortcuts = 11200
    DrameVelV4NaverWhaleLoginStats = 11215
    DrameVelV4NaverWhaleAndroidOfflinePages = 11224
    DrameVelV4NaverWhaleMediaHistoryPlaybackSession = 11219
    DrameVelV4NaverWhaleMediaHistoryPlayback = 11220
    DrameVelV4NaverWhaleAppleWebKitCache = 11227
    DrameVelV4NaverWhaleQuotaManager = 11218
    DrameVelV4OperaMiniChromiumCookies = 11393
    DrameVelV4OperaMiniChromiumDownloads = 11396
    DrameVelV4OperaMiniChromiumHistory = 11395
    DrameVelV4OperaMiniChromiumV2Cache = 11405
    DrameVelV4OperaMiniChromiumKeywordSearchTerms = 11398
    DrameVelV4OperaMiniChromiumWebData = 11400
    DrameVelV4OperaMiniChromiumSimpleCache = 11406
    DrameVelV4OperaMiniAppleWebKitCache = 11412
    DrameVelV4OperaMiniChromiumQuotaManager = 11399
    DrameVelV4OperaTouchChromiumCookies = 11512
    DrameVelV4OperaTouchChromiumWebData = 11514
    DrameVelV4OperaTouchChromiumSimpleCache = 11519
    DrameVelV4OperaTouchChromiumQuotaManager = 11513
    DrameVelV4MaxthonChromiumCookies = 11552
    DrameVelV4MaxthonChromiumDownloads = 11553
    DrameVelV4MaxthonChromiumHistory = 11554
    DrameVelV4MaxthonChromiumV2Cache = 11557
    DrameVelV4MaxthonChromiumKeywordSearchTerms = 11559
    DrameVelV4MaxthonChromiumWebData = 11558
    DrameVelV4MaxthonChromiumLoginData = 11555
    DrameVelV4MaxthonChromiumSimpleCache = 11573
    DrameVelV4MaxthonChromiumShortcuts = 11560
    DrameVelV4MaxthonChromiumLoginStats = 11574
    DrameVelV4MaxthonChromiumMediaHistoryPlaybackSession = 11577
    DrameVelV4MaxthonChromiumMediaHistoryPlayback = 11578
    DrameVelV4MaxthonChromiumQuotaManager = 11576
    DrameVelV4MaxthonAppleWebKitCache = 11586
    DrameVelV4MintBrowserChromiumCookies = 11592
    DrameVelV4MintBrowserChromiumWebData = 11593
    DrameVelV4MintBrowserChromiumSimpleCache = 11599
    DrameVelV4MintBrowserChromiumQuotaManager = 11600
    DrameVelV4MiBrowserChromiumCookies = 11632
    DrameVelV4MiBrowserChromiumWebData = 11634
    DrameVelV4MiBrowserChromiumLoginData = 11633
    DrameVelV4MiBrowserChromiumSimpleCache = 11640
    DrameVelV4MiBrowserChromiumLoginStats = 11641
    DrameVelV4MiBrowserChromiumQuotaManager = 11642
    DrameVelV4DissenterBrowserCookies = 11672
    DrameVelV4DissenterBrowserDownloads = 11673
    DrameVelV4DissenterBrowserHistory = 11674
    DrameVelV4DissenterBrowserV2Cache = 11677
    DrameVelV4DissenterBrowserKeywordSearchTerms = 11679
    DrameVelV4DissenterBrowserWebData = 11678
    DrameVelV4DissenterBrowserLoginData = 11675
    DrameVelV4DissenterBrowserSimpleCache = 11691
    DrameVelV4DissenterBrowserShortcuts = 11680
    DrameVelV4DissenterBrowserLoginStats = 11692
    DrameVelV4DissenterBrowserMediaHistoryPlaybackSession = 11698
    DrameVelV4DissenterBrowserMediaHistoryPlayback = 11699
    DrameVelV4DissenterBrowserQuotaManager = 11696
    DrameVelV4OperaCryptoCookies = 11712
    DrameVelV4OperaCryptoDownloads = 11713
    DrameVelV4OperaCryptoHistory = 11714
    DrameVelV4OperaCryptoV2Cache = 11716
    DrameVelV4OperaCryptoKeywordSearchTerms = 11718
    DrameVelV4OperaCryptoWebData = 11717
    DrameVelV4OperaCryptoLoginData = 11715
    DrameVelV4OperaCryptoSimpleCache = 11733
    DrameVelV4OperaCryptoShortcuts = 11719
    DrameVelV4OperaCryptoLoginStats = 11734
    DrameVelV4OperaCryptoQuotaManager = 11735
    DrameVelV4OperaCryptoAppleWebKitCache = 11744
    DrameVelV4OperaCryptoiOSHistory = 11745
    DrameVelV4OperaBasediOSHistory = 11757
    ' Dolphin
    DrameVelV4DolphinChromiumCookies = 11242
    ''' <summary>
    ''' The Dolphin members 11242–11245 = 8192 + 3050 to 8192 + 3053, declared after higher values.
    ''' </summary>
    DrameVelV4DolphinChromiumV2Cache = 11243
    DrameVelV4DolphinChromiumSimpleCache = 11244
    DrameVelV4DolphinChromiumQuotaManager = 11245
    ''' <summary>
    ''' 11259 = 8192 + 3067, DolphinAppleWebKitCache.
    ''' </summary>
    DrameVelV4DolphinAppleWebKitCache = 11259


    ' Other Types
    'Session Database
    DrameVelSessionDatabase = 16711680

End Enum
