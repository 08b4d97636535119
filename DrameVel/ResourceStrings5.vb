'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class ResourceStrings5

    ''' <summary>
    ''' Built lazily by GetResourceManager and shared by every GetStringNN call.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing until SetResourceCulture is called; with a Nothing culture,
    ''' ResourceManager.GetString uses the current thread's UI culture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        ' Only the first call constructs the manager; later calls return the stored instance.
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            ' The resource base name is resolved through StringResources2, and resources are
            ' looked up in the assembly that contains ResourceStrings5.
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982271084), GetType(ResourceStrings5).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for all resource lookups of this class.
    '''</summary>
    Friend Shared Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        ' Takes effect for every later GetStringNN call because each one passes resourceCulture.
        ' Passing Nothing returns to the thread UI culture.
        resourceCulture = value
    End Sub

    ''' <summary>
    ''' Each getter resolves its key through StringResources2 on every call and then asks the
    ''' manager for it. ResourceManager.GetString returns Nothing when the key is absent.
    ''' </summary>
    Friend Shared Function GetString01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271103), resourceCulture)
    End Function

    Friend Shared Function GetString02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271051), resourceCulture)
    End Function

    Friend Shared Function GetString03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271010), resourceCulture)
    End Function

    Friend Shared Function GetString04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982270992), resourceCulture)
    End Function

    Friend Shared Function GetString05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271206), resourceCulture)
    End Function

    ''' <summary>
    ''' No result is cached, so each call repeats both the key lookup and the resource lookup.
    ''' </summary>
    Friend Shared Function GetString06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271170), resourceCulture)
    End Function

    Friend Shared Function GetString07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271148), resourceCulture)
    End Function

    Friend Shared Function GetString08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271135), resourceCulture)
    End Function

    Friend Shared Function GetString09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267762), resourceCulture)
    End Function

    Friend Shared Function GetString10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267744), resourceCulture)
    End Function

    ''' <summary>
    ''' A change made through SetResourceCulture between two calls can make the same getter return
    ''' different text.
    ''' </summary>
    Friend Shared Function GetString11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267692), resourceCulture)
    End Function

    Friend Shared Function GetString12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267659), resourceCulture)
    End Function

    Friend Shared Function GetString13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267885), resourceCulture)
    End Function

    Friend Shared Function GetString14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267854), resourceCulture)
    End Function

    Friend Shared Function GetString15() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267813), resourceCulture)
    End Function

    Friend Shared Function GetString16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267835), resourceCulture)
    End Function

    Friend Shared Function GetString17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267795), resourceCulture)
    End Function

    Friend Shared Function GetString18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267499), resourceCulture)
    End Function

    Friend Shared Function GetString19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267460), resourceCulture)
    End Function

    Friend Shared Function GetString20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267439), resourceCulture)
    End Function

    ''' <summary>
    ''' Like the other getters, this one forces creation of the shared manager if no earlier call
    ''' has created it.
    ''' </summary>
    Friend Shared Function GetString21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267393), resourceCulture)
    End Function

End Class
