''' <summary>
''' The kind of a node of the profile tree: a group (a provider that holds profiles), or a profile,
''' the artifact a job can search for.
''' </summary>
Friend Enum EntryKind As Integer
    Group = 0
    Profile = 1
    Artifact = Profile
End Enum
