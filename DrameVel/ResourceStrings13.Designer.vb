<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>  _
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend NotInheritable Class ResourceStrings13

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DrameVel.Resources", GetType(ResourceStrings13).Assembly)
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
    Friend Shared Sub SetResourceCulture(value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function MessageText01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268031), resourceCulture)
    End Function

    Friend Shared Function MessageText02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982296871), resourceCulture)
    End Function

    Friend Shared Function MessageText03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982296887), resourceCulture)
    End Function

    Friend Shared Function MessageText04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982296861), resourceCulture)
    End Function

    Friend Shared Function MessageText05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267972), resourceCulture)
    End Function

    Friend Shared Function MessageText06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267985), resourceCulture)
    End Function

    Friend Shared Function MessageText07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982296839), resourceCulture)
    End Function

    Friend Shared Function MessageText08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982296844), resourceCulture)
    End Function

    Friend Shared Function MessageText09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982267951), resourceCulture)
    End Function

    Friend Shared Function MessageText10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982297058), resourceCulture)
    End Function
End Class
