Friend NotInheritable Class ShellConstants
    ''' <summary>
    ''' The Guid is parsed once, when the type loads. A malformed string fails type initialization.
    ''' </summary>
    Private Shared _shellClassId As Guid = New Guid(StringResources2.GetString(-1982296626))

    Public Shared Function GetShellClassId() As Guid
        Return _shellClassId
    End Function
End Class
