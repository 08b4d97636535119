Imports System.CodeDom.Compiler
Imports System.Globalization
Imports System.Resources

<GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>
<DebuggerNonUserCode()>
Friend NotInheritable Class MessageResources
    Private Shared resourceMan As ResourceManager

    Private Shared resourceCulture As CultureInfo

    Friend Shared Function GetResourceManager() As ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New ResourceManager(StringResources2.GetString(-1982281895), GetType(MessageResources).Assembly)
        End If

        Return resourceMan
    End Function

    Friend Shared Function GetResourceCulture() As CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetResourceCulture(ByVal value As CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetMessage01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982281902), resourceCulture)
    End Function

    Friend Shared Function GetMessage02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982281861), resourceCulture)
    End Function

    Friend Shared Function GetMessage03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982281874), resourceCulture)
    End Function

    Friend Shared Function GetMessage04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282619), resourceCulture)
    End Function

    Friend Shared Function GetMessage05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282573), resourceCulture)
    End Function

    Friend Shared Function GetMessage06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282539), resourceCulture)
    End Function

    Friend Shared Function GetMessage07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282553), resourceCulture)
    End Function

    Friend Shared Function GetMessage08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282522), resourceCulture)
    End Function

    Friend Shared Function GetMessage09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282737), resourceCulture)
    End Function

    Friend Shared Function GetMessage10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282692), resourceCulture)
    End Function

    Friend Shared Function GetMessage11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282718), resourceCulture)
    End Function

    Friend Shared Function GetMessage12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282674), resourceCulture)
    End Function
End Class
