' Stand-in for RENLAVO.Sources' hidden string table (ResourceStrings.GetString): returns a stable token for each id and decodes nothing.
Friend NotInheritable Class ResourceStrings

    ''' <summary>
    ''' "S" followed by the id's eight hex digits, e.g. -412212166 gives "SE76E243A".
    ''' </summary>
    Friend Shared Function GetString(id As Integer) As String
        Return "S" & id.ToString("X8")
    End Function

End Class
