''' <summary>
''' The licence record that the about forms, the licence report, the log header and the main window
''' read. Only the hidden code fills it (see CacheFactory); nothing visible sets its values.
''' </summary>
Friend NotInheritable Class DataRecord

    Private ReadOnly _name As String
    Private ReadOnly _owner As String
    Private ReadOnly _createdAt As Date
    Private ReadOnly _size As String
    Private ReadOnly _description As String
    Private ReadOnly _flags As String
    Private ReadOnly _revision As UInteger?
    Private ReadOnly _kind As StatusFlags

    Public Function GetName() As String
        Return _name
    End Function

    Public Function GetOwner() As String
        Return _owner
    End Function

    Public Function GetCreatedAt() As Date
        Return _createdAt
    End Function

    Public Function GetSize() As String
        Return _size
    End Function

    Public Function GetDescription() As String
        Return _description
    End Function

    Public Function GetFlags() As String
        Return _flags
    End Function

    Public Function GetRevision() As UInteger?
        Return _revision
    End Function

    Public Function GetKind() As StatusFlags
        Return _kind
    End Function

End Class
