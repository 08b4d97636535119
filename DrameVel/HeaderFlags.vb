''' <summary>
''' Flags of a signed section header. A signed section has a 32-byte MAC just before its start.
''' </summary>
<Flags>
Friend Enum HeaderFlags
    None = 0
    FILE_FLAG_SIGNATURE = 1
    HasExtendedHeader = FILE_FLAG_SIGNATURE
End Enum
