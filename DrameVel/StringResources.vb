'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class StringResources

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DrameVel.StringResources", GetType(StringResources).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  The name of a numbered record file of a job; {0} is its number.
    '''</summary>
    Friend Shared Function NotSupportedMessage() As String
        Return GetResourceManager().GetString("NotSupportedMessage", resourceCulture)
    End Function

    '''<summary>
    '''  The file type of the case file; {0} is its extension.
    '''</summary>
    Friend Shared Function LoadFailedMessage() As String
        Return GetResourceManager().GetString("LoadFailedMessage", resourceCulture)
    End Function

    '''<summary>
    '''  The extension of the case file.
    '''</summary>
    Friend Shared Function InvalidFormatMessage() As String
        Return GetResourceManager().GetString("InvalidFormatMessage", resourceCulture)
    End Function

End Class
