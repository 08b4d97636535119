''' <summary>
''' Contract for a blob's size, optional size, modified time, label and bytes.
''' </summary>
Friend Interface IBlobMetadata

    Function GetSize() As Long
    Function GetOptionalSize() As Long?
    Function GetModified() As DateTime?
    Function GetLabel() As String
    Function GetData() As Byte()

End Interface
