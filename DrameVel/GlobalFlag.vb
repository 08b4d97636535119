''' <summary>
''' The switch for the diagnostic reports of the record readers; the application turns it off at start.
''' </summary>
Friend NotInheritable Class GlobalFlag

    Private Shared _flag As Boolean

    Public Shared Function GetFlag() As Boolean
        Return _flag
    End Function

    Public Shared Sub SetFlag(value As Boolean)
        _flag = value
    End Sub

End Class
