''' <summary>
''' Size units from None through Petabyte, implicitly numbered 0 to 6.
''' </summary>
Public Enum BinaryPrefix
    None
    [Byte]
    Kilobyte
    Megabyte
    Gigabyte
    Terabyte
    Petabyte
End Enum
