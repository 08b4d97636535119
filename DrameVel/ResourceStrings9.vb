Imports System.Globalization
Imports System.Resources

<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
 System.Diagnostics.DebuggerNonUserCode(),
 Microsoft.VisualBasic.HideModuleName()>
Friend Module ResourceStrings9

  Private _resourceManager As ResourceManager
  Private _resourceCulture As CultureInfo

  ''' <summary>
  ''' Created on the first call and reused afterwards.
  ''' </summary>
  Friend Function GetResourceManager() As ResourceManager
    If Object.ReferenceEquals(_resourceManager, Nothing) Then
      _resourceManager = New ResourceManager(StringResources2.GetString(-1982278976), GetType(ResourceStrings9).Assembly)
    End If
    Return _resourceManager
  End Function

  ''' <summary>
  ''' Nothing until set. ResourceManager lookups given Nothing use the current UI culture.
  ''' </summary>
  Friend Function GetResourceCulture() As CultureInfo
    Return _resourceCulture
  End Function

  Friend Sub SetResourceCulture(value As CultureInfo)
    _resourceCulture = value
  End Sub

End Module
