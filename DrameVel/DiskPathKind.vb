Friend Enum DiskPathKind As Integer
    None = 0
    Physical = 1
    Logical = 2
End Enum
