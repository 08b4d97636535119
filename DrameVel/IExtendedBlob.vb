''' <summary>
''' Contract for a blob's length plus metadata such as flags, attributes, times, name, path, header,
''' checksum and signature. Nullable returns let an implementation report a value as absent.
''' </summary>
Friend Interface IExtendedBlob

    Function GetLength() As Long
    Function GetOptionalOffset() As Long?
    Function GetFlags() As UInteger?
    Function GetAttributes() As UInteger?
    Function GetCreated() As DateTime?
    Function GetAccessed() As DateTime?
    Function GetStamp() As Long?
    Function GetHeader() As Byte()
    Function GetName() As String
    Function GetPath() As String
    Function GetChecksum() As Byte()
    Function GetSignature() As Byte()

End Interface
