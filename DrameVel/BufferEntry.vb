''' <summary>
''' Holds a byte array with an offset, a length and a timestamp.
''' </summary>
Friend NotInheritable Class BufferEntry

    Public Data As Byte()
    Public Offset As Integer
    Public Length As Integer
    Public Timestamp As DateTime

End Class
