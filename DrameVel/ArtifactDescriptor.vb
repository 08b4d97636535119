''' <summary>
''' Holds a timestamp, artifact kind and version. The setters do no checks, so any value, including
''' a negative one, is kept as given.
''' </summary>
Friend NotInheritable Class ArtifactDescriptor

    Private _timestamp As Long

    Private _artifactKind As BrowserArtifactType

    Private _version As Integer

    Public Sub New(timestamp As Long, artifactKind As BrowserArtifactType, version As Integer)
        SetTimestamp(timestamp)
        SetVersion(version)
        SetArtifactKind(artifactKind)
    End Sub

    ''' <summary>
    ''' A hit read back from the hit store, whose values the setters then fill.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A hit of the search: its offset and the type of the pattern that found it. The version starts
    ''' at 0.
    ''' </summary>
    Public Sub New(timestamp As Long, artifactKind As BrowserArtifactType)
        Me.New(timestamp, artifactKind, 0)
    End Sub

    Public Function GetTimestamp() As Long
        Return _timestamp
    End Function

    Public Sub SetTimestamp(value As Long)
        _timestamp = value
    End Sub

    Public Function GetArtifactKind() As BrowserArtifactType
        Return _artifactKind
    End Function

    Public Sub SetArtifactKind(value As BrowserArtifactType)
        _artifactKind = value
    End Sub

    Public Function GetVersion() As Integer
        Return _version
    End Function

    Public Sub SetVersion(value As Integer)
        _version = value
    End Sub

End Class
