''' <summary>
''' Gives strongly typed access to localized strings. A ResourceManager is created on first use from
''' a base name in StringResources2 and this class's assembly, then cached in a shared field. Each
''' GetMessageN resolves its key through StringResources2 and looks it up with the shared _culture.
''' While _culture is Nothing, ResourceManager falls back to the thread's current UI culture.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
Friend NotInheritable Class LocalizedStrings3

  ''' <summary>
  ''' Stays Nothing until GetResourceManager first runs; later calls reuse the same instance.
  ''' </summary>
  Private Shared _resourceManager As Global.System.Resources.ResourceManager

  Private Shared _culture As Global.System.Globalization.CultureInfo
  '
  '<summary>
  '  Returns the cached ResourceManager instance used by this class.
  '</summary>
  Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
    ' The manager is built lazily, so constructing it costs nothing unless a message is actually
    ' requested.
    If Object.ReferenceEquals(_resourceManager, Nothing) Then
      Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982282176), GetType(LocalizedStrings3).Assembly)
      _resourceManager = temp
    End If
    Return _resourceManager
  End Function
  '
  '<summary>
  '  Overrides the current thread's CurrentUICulture property for all
  '  resource lookups using this strongly typed resource class.
  '</summary>
  Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
    Return _culture
  End Function

  ''' <summary>
  ''' The field is shared, so the culture set here applies to every later GetMessageN call from any
  ''' caller.
  ''' </summary>
  Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
    _culture = value
  End Sub

  Friend Shared Function GetMessage1() As String
    ' ResourceManager.GetString returns Nothing when the key has no entry for the culture or its
    ' fallbacks.
    Return GetResourceManager().GetString(StringResources2.GetString(-1982282115), _culture)
  End Function

  Friend Shared Function GetMessage2() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982282142), _culture)
  End Function

  Friend Shared Function GetMessage3() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281843), _culture)
  End Function

  Friend Shared Function GetMessage4() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281808), _culture)
  End Function

  Friend Shared Function GetMessage5() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281819), _culture)
  End Function

  Friend Shared Function GetMessage6() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281770), _culture)
  End Function

  Friend Shared Function GetMessage7() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281743), _culture)
  End Function

  Friend Shared Function GetMessage8() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281957), _culture)
  End Function

  Friend Shared Function GetMessage9() As String
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281969), _culture)
  End Function

  Friend Shared Function GetMessage10() As String
    ' This accessor follows the same pattern as the others: the key is decoded on every call, and
    ' no result is cached.
    Return GetResourceManager().GetString(StringResources2.GetString(-1982281929), _culture)
  End Function

End Class
