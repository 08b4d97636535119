''' <summary>
''' The dictionary keys of each record parser, as named in its error reports. A key without a
''' member of its own is reported by number.
''' </summary>
Friend Enum FieldKey
    Id = 2
End Enum

Friend Enum FieldKey2
    Id = 2
End Enum

Friend Enum RecordKey
    Id = 2
End Enum

Friend Enum MissingKeyError
    Id = 2
End Enum

Friend Enum MissingKeyError2
    Id = 2
End Enum

Friend Enum MissingKeyError3
    Id = 2
End Enum

Friend Enum ErrorCode
    Id = 2
End Enum

Friend Enum ErrorCode2
    Id = 2
End Enum

Friend Enum ErrorCode3
    Id = 2
End Enum

Friend Enum ResultCode2
    Id = 2
End Enum

Friend Enum InvalidRecordError
    Id = 2
End Enum

Friend Enum ReaderError
    Id = 2
End Enum

Friend Enum HistoryRecord
    Id = 2
End Enum

Friend Enum TopSitesRecord
    Id = 2
End Enum
