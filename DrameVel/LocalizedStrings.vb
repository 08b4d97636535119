Imports System.CodeDom.Compiler
Imports System.Globalization
Imports System.Resources

''' <summary>
''' Strongly typed resource accessor. Each GetResourceTextNN looks up one fixed key in the same
''' resource set, using _resourceCulture.
''' </summary>
<GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>
<DebuggerNonUserCode()>
Friend NotInheritable Class LocalizedStrings

    ''' <summary>
    ''' Created on first use. The Nothing check is not synchronized, so concurrent first calls may
    ''' each build a manager, and the last assignment is kept.
    ''' </summary>
    Private Shared _resourceMan As ResourceManager

    ''' <summary>
    ''' While this is Nothing, ResourceManager.GetString resolves against the current thread's UI
    ''' culture.
    ''' </summary>
    Private Shared _resourceCulture As CultureInfo

    ''' <summary>
    ''' Every GetResourceTextNN goes through here, so the resource set name passed below applies to
    ''' all of them.
    ''' </summary>
    Friend Shared Function GetResourceManager() As ResourceManager
        If Object.ReferenceEquals(_resourceMan, Nothing) Then
            _resourceMan = New ResourceManager(StringResources2.GetString(-1982278915), GetType(LocalizedStrings).Assembly)
        End If
        Return _resourceMan
    End Function

    Friend Shared Function GetResourceCulture() As CultureInfo
        Return _resourceCulture
    End Function

    ''' <summary>
    ''' The field is shared, so a change affects every later lookup from any caller in the process,
    ''' not just the current form or thread.
    ''' </summary>
    Friend Shared Sub SetResourceCulture(value As CultureInfo)
        _resourceCulture = value
    End Sub

    ''' <summary>
    ''' ResourceManager.GetString returns Nothing when the key is in neither the requested culture
    ''' nor its fallbacks, so callers must allow for a Nothing result.
    ''' </summary>
    Friend Shared Function GetResourceText01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268031), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278922), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278938), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279150), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279153), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279112), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279127), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279080), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279082), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982305582), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279102), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279041), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982279060), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText14() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278756), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText15() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278776), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText16() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278777), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText17() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278732), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText18() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278749), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText19() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278689), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText20() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278709), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText21() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278714), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText22() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278665), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText23() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278686), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText24() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278881), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText25() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278900), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText26() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278856), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText27() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278862), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText28() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278879), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText29() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982332781), _resourceCulture)
    End Function

    Friend Shared Function GetResourceText30() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982304659), _resourceCulture)
    End Function

End Class
