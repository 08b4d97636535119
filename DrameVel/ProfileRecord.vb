''' <summary>
''' A licence profile: its entries, one per framework. Only the hidden code fills it.
''' </summary>
Friend NotInheritable Class ProfileRecord

    Private ReadOnly _entries As New List(Of ModuleTimestamp)

    Public Function GetEntries() As List(Of ModuleTimestamp)
        Return _entries
    End Function

End Class
