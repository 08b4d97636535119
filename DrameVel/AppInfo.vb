Friend NotInheritable Class AppInfo

	Friend Shared Function GetVersionText() As String
		Return String.Format(StringResources2.GetString(-1982297335), My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
	End Function

	''' <summary>
	''' Gibt den Produktnamen und die Version (Haupt- und Unterversionsnummer) des Produktes zurück.
	''' </summary>
	Friend Shared Function GetTitleText() As String
		Return String.Format(StringResources2.GetString(-1982262612), Application.ProductName, GetVersionText())
	End Function

	Friend Shared Function GetProductText() As String

		If Environment.Is64BitProcess = True Then
			Return String.Format(StringResources2.GetString(-1982262563), Application.ProductName, Application.ProductVersion)
		Else
			Return String.Format(StringResources2.GetString(-1982262589), Application.ProductName, Application.ProductVersion)
		End If

	End Function

End Class
