''' <summary>
''' The kind of a drive in the device list. The value is also the index of its image.
''' </summary>
Friend Enum DeviceKind As Integer
    Unknown = 0
    Internal = 1
    External = 2
    Partition = 3
End Enum
