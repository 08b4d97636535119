' Stand-in for DrameVel's hidden string table (StringResources2.GetString): returns a stable token for each id and decodes nothing.
Friend NotInheritable Class StringResources2

    ''' <summary>
    ''' "S" followed by the id's eight hex digits, e.g. -1982272398 gives "S89D8..." as a name, a key
    ''' or a file name would be written.
    ''' </summary>
    Friend Shared Function GetString(id As Integer) As String
        Return "S" & id.ToString("X8")
    End Function

End Class
