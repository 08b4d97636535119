Imports System.CodeDom.Compiler
Imports System.Globalization
Imports System.Resources

''' <summary>
'''   A strongly-typed resource class, for looking up localized strings, etc.
''' </summary>
<GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>
<DebuggerNonUserCode()>
Friend NotInheritable Class ResourceStrings6

	Private Shared resourceMan As ResourceManager

	Private Shared resourceCulture As CultureInfo

	'''<summary>
	'''   Returns the cached ResourceManager instance used by this class.
	'''</summary>
	Friend Shared Function GetResourceManager() As ResourceManager
		If Object.ReferenceEquals(resourceMan, Nothing) Then
			resourceMan = New ResourceManager(StringResources2.GetString(-1982270711), GetType(ResourceStrings6).Assembly)
		End If
		Return resourceMan
	End Function

	'''<summary>
	'''   Returns the culture used for all resource lookups using this strongly typed resource class.
	'''</summary>
	Friend Shared Function GetCulture() As CultureInfo
		Return resourceCulture
	End Function

	'''<summary>
	'''   Overrides the current thread's CurrentUICulture property for all
	'''   resource lookups using this strongly typed resource class.
	'''</summary>
	Friend Shared Sub SetCulture(value As CultureInfo)
		resourceCulture = value
	End Sub

	Friend Shared Function GetMessageText01() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982305551), resourceCulture)
	End Function

	Friend Shared Function GetMessageText02() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982305640), resourceCulture)
	End Function

	Friend Shared Function GetMessageText03() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982270718), resourceCulture)
	End Function

	Friend Shared Function GetMessageText04() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982270679), resourceCulture)
	End Function

	Friend Shared Function GetMessageText05() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982270640), resourceCulture)
	End Function

	Friend Shared Function GetMessageText06() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982305582), resourceCulture)
	End Function

	Friend Shared Function GetMessageText07() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982305659), resourceCulture)
	End Function

	Friend Shared Function GetMessageText08() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982305766), resourceCulture)
	End Function

	Friend Shared Function GetMessageText09() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982270599), resourceCulture)
	End Function

	Friend Shared Function GetMessageText10() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982270611), resourceCulture)
	End Function

	Friend Shared Function GetMessageText11() As String
		Return GetResourceManager().GetString(StringResources2.GetString(-1982330021), resourceCulture)
	End Function

End Class
