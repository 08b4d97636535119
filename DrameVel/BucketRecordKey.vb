''' <summary>
''' Keys of a storage bucket record that EntryValidator checks.
''' </summary>
Friend Enum BucketRecordKey
    ObjectName = 3
    BreakerOffset = 4
    RelativeBlockId = 5
    ContainerOffset = 6
    CMPTimestamp = 7
    AUDTimestamp = 8
    DBTimestamp = 9
End Enum
