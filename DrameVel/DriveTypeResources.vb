' Lazily creates one shared ResourceManager over this assembly and returns localized strings from
' it. Each getter looks up a fixed key obtained from StringResources2. Every getter passes
' _resourceCulture, so SetResourceCulture changes the language of all later lookups. While that
' field is Nothing, ResourceManager falls back to the current thread's UI culture.
' DiskInfoCollector.GetDriveTypeText relies on the drive-type getters.
Imports System.Globalization
Imports System.Resources

<Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>
<Global.System.Diagnostics.DebuggerNonUserCode>
Friend NotInheritable Class DriveTypeResources

    ''' <summary>
    ''' Created on first use by GetResourceManager and reused by every getter afterwards.
    ''' </summary>
    Private Shared _resourceManager As ResourceManager
    ''' <summary>
    ''' Optional culture override for all lookups; Nothing means the current UI culture is used.
    ''' </summary>
    Private Shared _resourceCulture As CultureInfo

    ''' <summary>
    ''' The base name comes from StringResources2. If the resources cannot be found, nothing fails
    ''' here; the error shows up later, when a getter's GetString throws
    ''' MissingManifestResourceException.
    ''' </summary>
    Friend Shared Function GetResourceManager() As ResourceManager
        If Object.ReferenceEquals(_resourceManager, Nothing) Then
            _resourceManager = New ResourceManager(StringResources2.GetString(-1982278148), GetType(DriveTypeResources).Assembly)
        End If
        Return _resourceManager
    End Function

    Friend Shared Function GetResourceCulture() As CultureInfo
        Return _resourceCulture
    End Function

    ''' <summary>
    ''' The field is Shared, so the new culture applies process-wide to every subsequent lookup, not
    ''' just to one caller.
    ''' </summary>
    Friend Shared Sub SetResourceCulture(value As CultureInfo)
        _resourceCulture = value
    End Sub

    ''' <summary>
    ''' ResourceManager.GetString returns Nothing when the key is absent for the chosen culture and
    ''' all its fallbacks. A missing entry therefore yields Nothing rather than an exception.
    ''' </summary>
    Friend Shared Function GetCdRomText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278167), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextK() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278171), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextL() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278380), _resourceCulture)
    End Function

    Friend Shared Function GetFixedDiskText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982332761), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextN() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278395), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextO() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278357), _resourceCulture)
    End Function

    Friend Shared Function GetNetworkText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982332717), _resourceCulture)
    End Function

    Friend Shared Function GetNoRootDirectoryText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982332799), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextR() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278362), _resourceCulture)
    End Function

    Friend Shared Function GetRamDiskText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278317), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextT() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278323), _resourceCulture)
    End Function

    Friend Shared Function GetRemovableText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982332745), _resourceCulture)
    End Function

    Friend Shared Function GetResourceTextV() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982278277), _resourceCulture)
    End Function

    Friend Shared Function GetUnknownDriveText() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982332781), _resourceCulture)
    End Function

End Class
