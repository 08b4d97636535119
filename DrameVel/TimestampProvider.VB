Friend NotInheritable Class TimestampProvider
    Public Shared Function GetCurrentTimestamp() As String
        Return Date.Now.ToString(StringResources2.GetString(-1982296255))
    End Function

End Class
