''' <summary>
''' The kind of an ESE column by its id: fixed (1 to 127), variable (128 to 255) or tagged (256 and
''' up). Primary names the fixed columns, whose values sit in the record's fixed block.
''' </summary>
Friend Enum CharClass
    Unknown = 0
    Ascii = 1
    Primary = Ascii
    Latin1 = 2
    Wide = 3
End Enum
