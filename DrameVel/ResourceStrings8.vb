'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class ResourceStrings8

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DrameVel.ResourceStrings8", GetType(ResourceStrings8).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  The file types of the log export and the crash report: text or comma-separated values.
    '''</summary>
    Friend Shared Function GetDetailText() As String
        Return GetResourceManager().GetString("DetailText", resourceCulture)
    End Function

    '''<summary>
    '''  The file type of the Excel export.
    '''</summary>
    Friend Shared Function GetPrimaryText() As String
        Return GetResourceManager().GetString("PrimaryText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetSecondaryText() As String
        Return GetResourceManager().GetString("SecondaryText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetTitleText() As String
        Return GetResourceManager().GetString("TitleText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetHeaderText() As String
        Return GetResourceManager().GetString("HeaderText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetFooterText() As String
        Return GetResourceManager().GetString("FooterText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetPromptText() As String
        Return GetResourceManager().GetString("PromptText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetWarningText() As String
        Return GetResourceManager().GetString("WarningText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetErrorText() As String
        Return GetResourceManager().GetString("ErrorText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetInfoText() As String
        Return GetResourceManager().GetString("InfoText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetHintText() As String
        Return GetResourceManager().GetString("HintText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetLabelText() As String
        Return GetResourceManager().GetString("LabelText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetTooltipText() As String
        Return GetResourceManager().GetString("TooltipText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetCaptionText() As String
        Return GetResourceManager().GetString("CaptionText", resourceCulture)
    End Function

    '''<summary>
    '''  Looks up a localized string; the resources hold no text under this name, so it is Nothing.
    '''</summary>
    Friend Shared Function GetNoticeText() As String
        Return GetResourceManager().GetString("NoticeText", resourceCulture)
    End Function

End Class
