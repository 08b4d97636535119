' Stand-in for RENLAVO.Utilities' hidden string table (StringTable.qj): returns a stable token for each id and decodes nothing.
Friend NotInheritable Class StringTable

    ''' <summary>
    ''' "S" followed by the id's eight hex digits, e.g. 177660047 gives "S0A96E88F".
    ''' </summary>
    Friend Shared Function qj(id As Integer) As String
        Return "S" & id.ToString("X8")
    End Function

End Class
