''' <summary>
''' Mutable record with an identifier, a parent identifier, a name, a value and a state image kind,
''' so one entry can point to another by its Id. It keeps no collection and has no behaviour beyond
''' its properties.
''' </summary>
Friend Class EntryRecord

    Private _Id As Long
    Private _ParentId As Long
    Private _Name As String
    Private _Value As String
    Private _StateImageIndex As StateImageKind

    ''' <summary>
    ''' Assigns through the properties rather than the fields. stateImage falls back to
    ''' StateImageKind.None when the caller leaves it out.
    ''' </summary>
    Public Sub New(recordId As Long, recordParentId As Long, recordName As String, recordValue As String, Optional stateImage As StateImageKind = StateImageKind.None)
        Id = recordId
        ParentId = recordParentId
        Name = recordName
        Value = recordValue
        StateImageIndex = stateImage
    End Sub

    Public Property Id As Long
        Get
            Return _Id
        End Get
        Set(value As Long)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' ParentId is stored as given and is never checked against any existing Id, so a link to a
    ''' missing parent is accepted.
    ''' </summary>
    Public Property ParentId As Long
        Get
            Return _ParentId
        End Get
        Set(value As Long)
            _ParentId = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(value As String)
            _Value = value
        End Set
    End Property

    Public Property StateImageIndex As StateImageKind
        Get
            Return _StateImageIndex
        End Get
        Set(value As StateImageKind)
            _StateImageIndex = value
        End Set
    End Property

End Class
