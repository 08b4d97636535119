' Exposes a fixed set of localized strings from one embedded resource set through shared,
' parameterless getters. The first getter to run calls GetResourceManager, which builds a single
' ResourceManager from a base name obtained from StringResources2 and this class's assembly, then
' keeps it for all later lookups. Each getter fetches its own key from StringResources2 with a
' fixed integer and asks that manager for the matching string. Every lookup passes the culture
' held in the shared field, which GetCulture and SetCulture read and write. While that field is
' Nothing, each lookup follows the calling thread's UI culture instead.
Imports System.Globalization
Imports System.Resources

''' <summary>
''' Strongly typed access to one resource set. Every getter reads through the shared manager and the
''' shared culture.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")>
<DebuggerNonUserCode>
Friend NotInheritable Class ResourceStrings10

    ''' <summary>
    ''' Created on first use and then reused for every lookup.
    ''' </summary>
    Private Shared resourceMan As ResourceManager
    ''' <summary>
    ''' While this is Nothing, lookups use the calling thread's current UI culture.
    ''' </summary>
    Private Shared resourceCulture As CultureInfo

    ''' <summary>
    ''' Returns the one manager that every getter uses. On the first call the field is Nothing, so
    ''' the base name is fetched from StringResources2 with a fixed integer and the manager is
    ''' built. Later calls skip that branch and return the stored instance, so the base name is
    ''' resolved only once. Building the manager does not load any resources yet, so a wrong base
    ''' name only shows up when a getter first asks for a string.
    ''' </summary>
    Friend Shared Function GetResourceManager() As ResourceManager
        ' ReferenceEquals tests for Nothing without going through any equality overload.
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            ' The resources are looked up in the assembly that defines this class.
            resourceMan = New ResourceManager(StringResources2.GetString(-1982278820), GetType(ResourceStrings10).Assembly)
        End If
        ' A caller that keeps this reference holds the same object the getters use. Any change it
        ' makes, such as setting IgnoreCase to True, therefore changes how every getter matches
        ' its key.
        Return resourceMan
    End Function

    ''' <summary>
    ''' Reports only the override, not the culture actually in effect. It returns Nothing until
    ''' SetCulture stores a value, even though lookups meanwhile use the thread's UI culture.
    ''' </summary>
    Friend Shared Function GetCulture() As CultureInfo
        Return resourceCulture
    End Function

    ''' <summary>
    ''' Shared across all threads, so a change affects every getter from the next call on.
    ''' </summary>
    Friend Shared Sub SetCulture(value As CultureInfo)
        ' Passing Nothing restores the per-thread behaviour. The value is stored without checks,
        ' so any CultureInfo is accepted as given; with the invariant culture the manager goes
        ' straight to the neutral resources.
        resourceCulture = value
    End Sub

    ''' <summary>
    ''' The text is looked up again on every call rather than cached, so a culture change takes
    ''' effect immediately. ResourceManager returns Nothing when no resource, including the
    ''' fallbacks, holds the key.
    ''' </summary>
    Friend Shared Function GetResourceString01() As String
        ' The key is fetched from StringResources2 again on each call and then searched for. For
        ' example, with resourceCulture left as Nothing and a thread UI culture of fr-CA, the
        ' manager tries fr-CA, then fr, then the neutral resources, and returns the first match.
        ' If the named resource holds a non-string value, GetString throws
        ' InvalidOperationException. If no resources for the base name can be found at all, it
        ' throws MissingManifestResourceException instead of returning Nothing.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278839), resourceCulture)
    End Function

    Friend Shared Function GetResourceString02() As String
        ' This has the same shape as GetResourceString01. Only the integer handed to
        ' StringResources2 differs, and that integer alone decides which key, and so which text,
        ' comes back.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278794), resourceCulture)
    End Function

    Friend Shared Function GetResourceString03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279539), resourceCulture)
    End Function

    Friend Shared Function GetResourceString04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279463), resourceCulture)
    End Function

    Friend Shared Function GetResourceString05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279438), resourceCulture)
    End Function

    Friend Shared Function GetResourceString06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279671), resourceCulture)
    End Function

    Friend Shared Function GetResourceString07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279626), resourceCulture)
    End Function

    Friend Shared Function GetResourceString08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279603), resourceCulture)
    End Function

    Friend Shared Function GetResourceString09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279569), resourceCulture)
    End Function

    Friend Shared Function GetResourceString10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279296), resourceCulture)
    End Function

    Friend Shared Function GetResourceString11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279264), resourceCulture)
    End Function

    Friend Shared Function GetResourceString12() As String
        ' The shared culture is read when the call happens, not when the manager was created. Text
        ' a caller fetched before a SetCulture call therefore stays in the old language.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279175), resourceCulture)
    End Function

    Friend Shared Function GetResourceString13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279394), resourceCulture)
    End Function

    Friend Shared Function GetResourceString14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279380), resourceCulture)
    End Function

    Friend Shared Function GetResourceString15() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279306), resourceCulture)
    End Function

    Friend Shared Function GetResourceString16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275964), resourceCulture)
    End Function

    Friend Shared Function GetResourceString17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275879), resourceCulture)
    End Function

    Friend Shared Function GetResourceString18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275843), resourceCulture)
    End Function

    Friend Shared Function GetResourceString19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276094), resourceCulture)
    End Function

    Friend Shared Function GetResourceString20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276058), resourceCulture)
    End Function

    Friend Shared Function GetResourceString21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275971), resourceCulture)
    End Function

    Friend Shared Function GetResourceString22() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275685), resourceCulture)
    End Function

    Friend Shared Function GetResourceString23() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275662), resourceCulture)
    End Function

    Friend Shared Function GetResourceString24() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275645), resourceCulture)
    End Function

    Friend Shared Function GetResourceString25() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275609), resourceCulture)
    End Function

    Friend Shared Function GetResourceString26() As String
        ' Key matching follows the manager's IgnoreCase setting, which is False unless changed.
        ' The key produced for this getter must therefore match the resource name's case exactly.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275781), resourceCulture)
    End Function

    Friend Shared Function GetResourceString27() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275748), resourceCulture)
    End Function

    Friend Shared Function GetResourceString28() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275728), resourceCulture)
    End Function

    Friend Shared Function GetResourceString29() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276465), resourceCulture)
    End Function

    Friend Shared Function GetResourceString30() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276434), resourceCulture)
    End Function

    Friend Shared Function GetResourceString31() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276415), resourceCulture)
    End Function

    Friend Shared Function GetResourceString32() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276583), resourceCulture)
    End Function

    Friend Shared Function GetResourceString33() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276547), resourceCulture)
    End Function

    Friend Shared Function GetResourceString34() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276517), resourceCulture)
    End Function

    Friend Shared Function GetResourceString35() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276485), resourceCulture)
    End Function

    Friend Shared Function GetResourceString36() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276197), resourceCulture)
    End Function

    Friend Shared Function GetResourceString37() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276184), resourceCulture)
    End Function

    Friend Shared Function GetResourceString38() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276151), resourceCulture)
    End Function

    Friend Shared Function GetResourceString39() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276120), resourceCulture)
    End Function

    Friend Shared Function GetResourceString40() As String
        ' Nothing here checks the returned value. Callers that format or join it must allow for
        ' Nothing when the key is absent from every culture searched.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276340), resourceCulture)
    End Function

    Friend Shared Function GetResourceString41() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276263), resourceCulture)
    End Function

    Friend Shared Function GetResourceString42() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276231), resourceCulture)
    End Function

    Friend Shared Function GetResourceString43() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276962), resourceCulture)
    End Function

    Friend Shared Function GetResourceString44() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276941), resourceCulture)
    End Function

    Friend Shared Function GetResourceString45() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276915), resourceCulture)
    End Function

    Friend Shared Function GetResourceString46() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276881), resourceCulture)
    End Function

    Friend Shared Function GetResourceString47() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277120), resourceCulture)
    End Function

    Friend Shared Function GetResourceString48() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277025), resourceCulture)
    End Function

    Friend Shared Function GetResourceString49() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277021), resourceCulture)
    End Function

    Friend Shared Function GetResourceString50() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276730), resourceCulture)
    End Function

    Friend Shared Function GetResourceString51() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276643), resourceCulture)
    End Function

    Friend Shared Function GetResourceString52() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276631), resourceCulture)
    End Function

    Friend Shared Function GetResourceString53() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276854), resourceCulture)
    End Function

    Friend Shared Function GetResourceString54() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276817), resourceCulture)
    End Function

    Friend Shared Function GetResourceString55() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982276797), resourceCulture)
    End Function

    Friend Shared Function GetResourceString56() As String
        ' After SetCulture(New CultureInfo("de-DE")), this lookup tries de-DE, then de, then the
        ' neutral resources, whatever the calling thread's UI culture is. After
        ' SetCulture(Nothing), it follows the thread again.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277485), resourceCulture)
    End Function

    Friend Shared Function GetResourceString57() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277460), resourceCulture)
    End Function

    Friend Shared Function GetResourceString58() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277381), resourceCulture)
    End Function

    Friend Shared Function GetResourceString59() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277606), resourceCulture)
    End Function

    Friend Shared Function GetResourceString60() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277574), resourceCulture)
    End Function

    Friend Shared Function GetResourceString61() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277538), resourceCulture)
    End Function

    Friend Shared Function GetResourceString62() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277517), resourceCulture)
    End Function

    Friend Shared Function GetResourceString63() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277227), resourceCulture)
    End Function

    Friend Shared Function GetResourceString64() As String
        ' Each call repeats the manager's search. The manager keeps the resource sets it has
        ' already loaded, so only the first lookup for a given culture reads the embedded or
        ' satellite data.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277208), resourceCulture)
    End Function

    Friend Shared Function GetResourceString65() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277181), resourceCulture)
    End Function

    Friend Shared Function GetResourceString66() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277352), resourceCulture)
    End Function

    Friend Shared Function GetResourceString67() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277325), resourceCulture)
    End Function

    Friend Shared Function GetResourceString68() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277337), resourceCulture)
    End Function

    Friend Shared Function GetResourceString69() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277304), resourceCulture)
    End Function

    Friend Shared Function GetResourceString70() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277278), resourceCulture)
    End Function

    Friend Shared Function GetResourceString71() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282110), resourceCulture)
    End Function

    Friend Shared Function GetResourceString72() As String
        ' A getter added here should follow the same pattern: pass a key from StringResources2
        ' along with the shared culture. It should also go through GetResourceManager rather than
        ' the field, so the manager exists before it is used.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282074), resourceCulture)
    End Function

End Class
