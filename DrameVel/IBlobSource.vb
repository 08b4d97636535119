''' <summary>
''' Contract exposing a count, a byte array and a long offset.
''' </summary>
Friend Interface IBlobSource

    Function GetCount() As Integer
    Function GetBytes() As Byte()
    Function GetOffset() As Long

End Interface
