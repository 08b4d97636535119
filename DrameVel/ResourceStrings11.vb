<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")>
<System.Diagnostics.DebuggerNonUserCode>
Friend NotInheritable Class ResourceStrings11
    ''' <summary>
    ''' Shared across the whole process; every getter goes through GetResourceManager and never
    ''' reads this field directly.
    ''' </summary>
    Private Shared _resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' Nothing means lookups use the current thread's UI culture, because ResourceManager treats a
    ''' null culture that way.
    ''' </summary>
    Private Shared _culture As System.Globalization.CultureInfo

    Friend Shared Function GetResourceManager() As System.Resources.ResourceManager
        If Object.ReferenceEquals(_resourceManager, Nothing) Then
            ' The base name must match the embedded resources name, or lookups with no neutral
            ' fallback throw MissingManifestResourceException.
            _resourceManager = New System.Resources.ResourceManager(StringResources2.GetString(-1982272185), GetType(ResourceStrings11).Assembly)
        End If
        Return _resourceManager
    End Function

    Friend Shared Function GetCulture() As System.Globalization.CultureInfo
        ' Returns only what SetCulture stored, which may be Nothing, and not the culture a lookup
        ' actually resolved to.
        Return _culture
    End Function

    Friend Shared Sub SetCulture(value As System.Globalization.CultureInfo)
        ' Affects every later string lookup in this class only; ResourceImages keeps its own
        ' separate culture.
        _culture = value
    End Sub

    ''' <summary>
    ''' Each getter performs a fresh lookup on every call, so a culture change applies to the next
    ''' call without clearing any cache.
    ''' </summary>
    Friend Shared Function GetStringResource01() As String
        ' GetString returns Nothing when the key is missing in every culture, so callers must
        ' allow for a null result.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272144), _culture)
    End Function

    Friend Shared Function GetStringResource02() As String
        ' Same lookup pattern as above; only the key differs, and the key text comes from
        ' StringResources2 at run time.
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272872), _culture)
    End Function

    Friend Shared Function GetStringResource03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272839), _culture)
    End Function

    Friend Shared Function GetStringResource04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272862), _culture)
    End Function

    Friend Shared Function GetStringResource05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272828), _culture)
    End Function

    Friend Shared Function GetStringResource06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272785), _culture)
    End Function

    Friend Shared Function GetStringResource07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273009), _culture)
    End Function

    Friend Shared Function GetStringResource08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272991), _culture)
    End Function

    Friend Shared Function GetStringResource09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272904), _culture)
    End Function

    Friend Shared Function GetStringResource10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272615), _culture)
    End Function

    Friend Shared Function GetStringResource11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272577), _culture)
    End Function

    Friend Shared Function GetStringResource12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272545), _culture)
    End Function

    Friend Shared Function GetStringResource13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272524), _culture)
    End Function

    Friend Shared Function GetStringResource14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272745), _culture)
    End Function

    Friend Shared Function GetStringResource15() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272721), _culture)
    End Function

    Friend Shared Function GetStringResource16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272702), _culture)
    End Function

    Friend Shared Function GetStringResource17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272660), _culture)
    End Function

    Friend Shared Function GetStringResource18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273393), _culture)
    End Function

    Friend Shared Function GetStringResource19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273362), _culture)
    End Function

    Friend Shared Function GetStringResource20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273338), _culture)
    End Function

    Friend Shared Function GetStringResource21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273512), _culture)
    End Function

    Friend Shared Function GetStringResource22() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273485), _culture)
    End Function

    Friend Shared Function GetStringResource23() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273464), _culture)
    End Function

    Friend Shared Function GetStringResource24() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273419), _culture)
    End Function

    Friend Shared Function GetStringResource25() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273129), _culture)
    End Function

    Friend Shared Function GetStringResource26() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273101), _culture)
    End Function

    Friend Shared Function GetStringResource27() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273063), _culture)
    End Function

    Friend Shared Function GetStringResource28() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273084), _culture)
    End Function

    Friend Shared Function GetStringResource29() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273053), _culture)
    End Function

    Friend Shared Function GetStringResource30() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273278), _culture)
    End Function

    Friend Shared Function GetStringResource31() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273234), _culture)
    End Function

    Friend Shared Function GetStringResource32() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273212), _culture)
    End Function

    Friend Shared Function GetStringResource33() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273177), _culture)
    End Function

    Friend Shared Function GetStringResource34() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278016), _culture)
    End Function

    Friend Shared Function GetStringResource35() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277969), _culture)
    End Function

    Friend Shared Function GetStringResource36() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277938), _culture)
    End Function

    Friend Shared Function GetStringResource37() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277914), _culture)
    End Function

    Friend Shared Function GetStringResource38() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278139), _culture)
    End Function

    Friend Shared Function GetStringResource39() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278055), _culture)
    End Function

    Friend Shared Function GetStringResource40() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278075), _culture)
    End Function

    Friend Shared Function GetStringResource41() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278042), _culture)
    End Function

    Friend Shared Function GetStringResource42() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277753), _culture)
    End Function

    Friend Shared Function GetStringResource43() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277667), _culture)
    End Function

    Friend Shared Function GetStringResource44() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277691), _culture)
    End Function

    Friend Shared Function GetStringResource45() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277662), _culture)
    End Function

    Friend Shared Function GetStringResource46() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277880), _culture)
    End Function

    Friend Shared Function GetStringResource47() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277854), _culture)
    End Function

    Friend Shared Function GetStringResource48() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982277771), _culture)
    End Function

    Friend Shared Function GetStringResource49() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278508), _culture)
    End Function

    Friend Shared Function GetStringResource50() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278484), _culture)
    End Function

    Friend Shared Function GetStringResource51() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278461), _culture)
    End Function

    Friend Shared Function GetStringResource52() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278625), _culture)
    End Function

    Friend Shared Function GetStringResource53() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278600), _culture)
    End Function

    Friend Shared Function GetStringResource54() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278563), _culture)
    End Function

    Friend Shared Function GetStringResource55() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278537), _culture)
    End Function

    Friend Shared Function GetStringResource56() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278262), _culture)
    End Function
End Class
