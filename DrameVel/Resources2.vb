' Looks up localized strings through one shared ResourceManager, created on first use from this
' class's assembly. Each ResourceStringNN function resolves a key name through
' StringResources2.GetString and passes it, together with the optional override culture, to that
' manager. SetCulture and GetCulture manage that shared override, which affects every lookup made
' after it is set.
Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class Resources2

    ''' <summary>
    ''' Shared by all callers; stays Nothing until the first call to GetResourceManager creates it.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Nothing by default, in which case ResourceManager.GetString falls back to the calling
    ''' thread's CurrentUICulture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            ' The base name resolved through StringResources2 is paired with this class's own
            ' assembly, so the resources must be embedded there under that name, or lookups throw
            ' MissingManifestResourceException.
            resourceMan = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982267955), GetType(Resources2).Assembly)
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        ' Returns only the override, so when nothing was set it returns Nothing rather than the
        ' culture actually used.
        Return resourceCulture
    End Function

    Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        ' Affects all later lookups from every ResourceStringNN function on any thread, since the
        ' field is shared.
        resourceCulture = value
    End Sub

    Friend Shared Function ResourceString01() As String
        ' ResourceManager.GetString returns Nothing when the key is absent from the resource set
        ' and its fallbacks.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982305145), resourceCulture)
    End Function

    Friend Shared Function ResourceString02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267962), resourceCulture)
    End Function

    Friend Shared Function ResourceString03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267918), resourceCulture)
    End Function

    Friend Shared Function ResourceString04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267934), resourceCulture)
    End Function

    Friend Shared Function ResourceString05() As String
        ' The culture is read when the call is made, so calling SetCulture between two lookups
        ' changes only the second.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268148), resourceCulture)
    End Function

    Friend Shared Function ResourceString06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982304727), resourceCulture)
    End Function

    Friend Shared Function ResourceString07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268100), resourceCulture)
    End Function

    Friend Shared Function ResourceString08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268115), resourceCulture)
    End Function

    Friend Shared Function ResourceString09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268070), resourceCulture)
    End Function

    Friend Shared Function ResourceString10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268091), resourceCulture)
    End Function

    Friend Shared Function ResourceString11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982304286), resourceCulture)
    End Function

    Friend Shared Function ResourceString12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268059), resourceCulture)
    End Function

    Friend Shared Function ResourceString13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268795), resourceCulture)
    End Function

    Friend Shared Function ResourceString14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268764), resourceCulture)
    End Function

    Friend Shared Function ResourceString15() As String
        ' None of these accessors caches its string; each call repeats the key resolution and the
        ' resource lookup.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982316104), resourceCulture)
    End Function

    Friend Shared Function ResourceString16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268718), resourceCulture)
    End Function

    Friend Shared Function ResourceString17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268736), resourceCulture)
    End Function

    Friend Shared Function ResourceString18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268692), resourceCulture)
    End Function

    Friend Shared Function ResourceString19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268915), resourceCulture)
    End Function

    Friend Shared Function ResourceString20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268879), resourceCulture)
    End Function

    Friend Shared Function ResourceString21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268892), resourceCulture)
    End Function

    Friend Shared Function ResourceString22() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268842), resourceCulture)
    End Function

    Friend Shared Function ResourceString23() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268806), resourceCulture)
    End Function

    Friend Shared Function ResourceString24() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268830), resourceCulture)
    End Function

    Friend Shared Function ResourceString25() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268532), resourceCulture)
    End Function

    Friend Shared Function ResourceString26() As String
        ' Keys are plain strings looked up at run time, so changing the one resolved here changes
        ' which entry this accessor returns, with no compile-time check.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268500), resourceCulture)
    End Function

    Friend Shared Function ResourceString27() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268479), resourceCulture)
    End Function

    Friend Shared Function ResourceString28() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268433), resourceCulture)
    End Function

    Friend Shared Function ResourceString29() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268667), resourceCulture)
    End Function

    Friend Shared Function ResourceString30() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268638), resourceCulture)
    End Function

    Friend Shared Function ResourceString31() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268607), resourceCulture)
    End Function

    Friend Shared Function ResourceString32() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268568), resourceCulture)
    End Function

    Friend Shared Function ResourceString33() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269293), resourceCulture)
    End Function

    Friend Shared Function ResourceString34() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269262), resourceCulture)
    End Function

    Friend Shared Function ResourceString35() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269227), resourceCulture)
    End Function

    Friend Shared Function ResourceString36() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269196), resourceCulture)
    End Function

    Friend Shared Function ResourceString37() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269414), resourceCulture)
    End Function

    Friend Shared Function ResourceString38() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982307971), resourceCulture)
    End Function

    Friend Shared Function ResourceString39() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269432), resourceCulture)
    End Function

    Friend Shared Function ResourceString40() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269391), resourceCulture)
    End Function

    Friend Shared Function ResourceString41() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269346), resourceCulture)
    End Function

    Friend Shared Function ResourceString42() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269375), resourceCulture)
    End Function

    Friend Shared Function ResourceString43() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269326), resourceCulture)
    End Function

    Friend Shared Function ResourceString44() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269339), resourceCulture)
    End Function

    Friend Shared Function ResourceString45() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269041), resourceCulture)
    End Function

    Friend Shared Function ResourceString46() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268994), resourceCulture)
    End Function

    Friend Shared Function ResourceString47() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269009), resourceCulture)
    End Function

    Friend Shared Function ResourceString48() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268982), resourceCulture)
    End Function

    Friend Shared Function ResourceString49() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268951), resourceCulture)
    End Function

    Friend Shared Function ResourceString50() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269164), resourceCulture)
    End Function

    Friend Shared Function ResourceString51() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982285935), resourceCulture)
    End Function

    Friend Shared Function ResourceString52() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269184), resourceCulture)
    End Function

    Friend Shared Function ResourceString53() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269094), resourceCulture)
    End Function

    Friend Shared Function ResourceString54() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269110), resourceCulture)
    End Function

    Friend Shared Function ResourceString55() As String
        ' A new accessor should follow this same shape so that it shares the cached manager and
        ' the culture override.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982269064), resourceCulture)
    End Function

End Class
