''' <summary>
''' The result of checking a header renaming entry. Truncated is the PrefixMatch result, where only
''' the prefix the names share is kept; None is the Unknown state before any check.
''' </summary>
Friend Enum RecordFormat
    Unknown = 0
    None = Unknown
    Valid = 1
    PrefixMatch = 2
    Truncated = PrefixMatch
    Invalid = 3
End Enum
