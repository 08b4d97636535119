Namespace DiscUtils
    ''' <summary>
    ''' A structure that parses itself from a byte array and returns the bytes it took. The
    ''' DiscUtils.Streams interface of this name also asks for Size and WriteTo, which the
    ''' readers here (AttributeList) do not have, so this read-only form is the one they implement.
    ''' </summary>
    Public Interface IByteArraySerializable
        Function ReadFrom(buffer As Byte(), offset As Integer) As Integer
    End Interface
End Namespace
