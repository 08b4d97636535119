' Holds one node of a two-level profile tree. The first constructor builds a group entry with
' ParentID 0 and an image index chosen by the caller. The second builds a profile entry that names
' its parent, a platform and a recovery type, with an image index of -1. Both constructors start
' Enabled at False even though the property is a nullable Boolean. Enabled becomes Nothing only
' when a caller sets it that way later. No property validates its input, so IDs, parent links and
' image indexes are stored exactly as given.
Namespace Profiles

    Friend Class ProfileEntry

        Private _ParentID As Integer

        Private _ID As Integer

        Private _EntryType As EntryKind

        Private _Description As String

        Private _Platform As BrowserFileKind

        ''' <summary>
        ''' Nullable, so a third state besides True and False can be stored. Neither constructor
        ''' uses that state.
        ''' </summary>
        Private _Enabled As Boolean?

        Private _StateImageIndex As Integer

        Private _SourceRecoveryType As BrowserArtifactType


        ''' <summary>
        ''' Group entry: EntryType is Group and ParentID is fixed at 0. Platform and
        ''' SourceRecoveryType are set to Unknown, and imageIndex goes straight into
        ''' StateImageIndex.
        ''' </summary>
        Public Sub New(entryId As Integer, entryDescription As String, imageIndex As Integer)
            Description = entryDescription
            Enabled = False
            EntryType = EntryKind.Group
            ID = entryId
            ParentID = 0
            Platform = BrowserFileKind.Unknown
            SourceRecoveryType = BrowserArtifactType.Unknown
            StateImageIndex = imageIndex
        End Sub

        ''' <summary>
        ''' Profile entry: EntryType is Profile and StateImageIndex is -1, unlike groups, which take
        ''' the index from the caller. For example, New(3, 7, ...) creates entry 7 under parent 3.
        ''' </summary>
        Public Sub New(parentEntryId As Integer, entryId As Integer, entryDescription As String, recoveryType As BrowserArtifactType,
                       entryPlatform As BrowserFileKind)
            Description = entryDescription
            Enabled = False
            EntryType = EntryKind.Profile
            ID = entryId
            ParentID = parentEntryId
            Platform = entryPlatform
            SourceRecoveryType = recoveryType
            StateImageIndex = -1
        End Sub

        ''' <summary>
        ''' Group entries always get 0 here. Nothing checks that a parent with this ID exists or
        ''' that IDs are unique.
        ''' </summary>
        Public Property ParentID As Integer
            Get
                Return _ParentID
            End Get
            Set(value As Integer)
                _ParentID = value
            End Set
        End Property

        Public Property ID As Integer
            Get
                Return _ID
            End Get
            Set(value As Integer)
                _ID = value
            End Set
        End Property

        Public Property EntryType As EntryKind
            Get
                Return _EntryType
            End Get
            Set(value As EntryKind)
                _EntryType = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
            End Set
        End Property

        Public Property Platform As BrowserFileKind
            Get
                Return _Platform
            End Get
            Set(value As BrowserFileKind)
                _Platform = value
            End Set
        End Property

        Public Property Enabled As Boolean?
            Get
                Return _Enabled
            End Get
            Set(value As Boolean?)
                _Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' -1 is the value profile entries receive. Group entries hold whatever index the caller
        ''' passed.
        ''' </summary>
        Public Property StateImageIndex As Integer
            Get
                Return _StateImageIndex
            End Get
            Set(value As Integer)
                _StateImageIndex = value
            End Set
        End Property

        Public Property SourceRecoveryType As BrowserArtifactType
            Get
                Return _SourceRecoveryType
            End Get
            Set(value As BrowserArtifactType)
                _SourceRecoveryType = value
            End Set
        End Property

    End Class

End Namespace
