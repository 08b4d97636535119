Option Compare Binary
Option Explicit On
Option Strict On

Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.Globalization
Imports System.Resources

<GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
 DebuggerNonUserCodeAttribute()>
Friend NotInheritable Class ResourceStrings4

    Private Shared resourceMan As ResourceManager

    Private Shared resourceCulture As Globalization.CultureInfo

    Friend Shared Function GetResourceManager() As ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New ResourceManager(StringResources2.GetString(-1982282416), GetType(ResourceStrings4).Assembly)
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetResourceCulture() As Globalization.CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetResourceCulture(ByVal value As Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetResourceText01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282419), resourceCulture)
    End Function

    Friend Shared Function GetResourceText02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282387), resourceCulture)
    End Function

    Friend Shared Function GetResourceText03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283133), resourceCulture)
    End Function

    Friend Shared Function GetResourceText04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283048), resourceCulture)
    End Function

    Friend Shared Function GetResourceText05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283070), resourceCulture)
    End Function

    Friend Shared Function GetResourceText06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283026), resourceCulture)
    End Function

    Friend Shared Function GetResourceText07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283254), resourceCulture)
    End Function

    Friend Shared Function GetResourceText08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283223), resourceCulture)
    End Function

    Friend Shared Function GetResourceText09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283192), resourceCulture)
    End Function

    Friend Shared Function GetResourceText10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283148), resourceCulture)
    End Function

    Friend Shared Function GetResourceText11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282863), resourceCulture)
    End Function

    Friend Shared Function GetResourceText12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282820), resourceCulture)
    End Function

    Friend Shared Function GetResourceText13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282798), resourceCulture)
    End Function

    Friend Shared Function GetResourceText14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282775), resourceCulture)
    End Function

    Friend Shared Function GetResourceText15() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282994), resourceCulture)
    End Function

    Friend Shared Function GetResourceText16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282965), resourceCulture)
    End Function

    Friend Shared Function GetResourceText17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282926), resourceCulture)
    End Function

    Friend Shared Function GetResourceText18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982282881), resourceCulture)
    End Function

    Friend Shared Function GetResourceText19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283621), resourceCulture)
    End Function

    Friend Shared Function GetResourceText20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283591), resourceCulture)
    End Function

    Friend Shared Function GetResourceText21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982283553), resourceCulture)
    End Function

End Class
