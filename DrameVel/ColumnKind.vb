''' <summary>
''' How an ESE column stores its value, numbered as the database's column types.
''' </summary>
Friend Enum ColumnKind
    Bit = 1
    UInt8 = 2
    Int32 = 4
    Binary = 9
    Text = 10
    Image = 11
    LongText = 12
    UInt32 = 14
    Int64 = 15
    Guid = 16
    UInt16 = 17
    FixedString = 18
    NVarChar = 19
    NText = 20
End Enum
