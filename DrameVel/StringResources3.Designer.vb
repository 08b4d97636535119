<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend NotInheritable Class StringResources3

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982270522), GetType(StringResources3).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetPrimaryText() As String
        Return ResourceManager.GetString(StringResources2.GetString(-1982270477), resourceCulture)
    End Function

    Friend Shared Function GetSecondaryText() As String
        Return ResourceManager.GetString(StringResources2.GetString(-1982270494), resourceCulture)
    End Function

End Class
