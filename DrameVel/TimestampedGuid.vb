''' <summary>
''' A GUID that carries a UTC time: the first eight bytes hold the time's ticks, the other eight are
''' random. Its text is the GUID's text, from which it can be made again.
''' </summary>
Friend NotInheritable Class TimestampedGuid

    Private ReadOnly _value As Guid

    Public Sub New(timestamp As DateTime)
        Dim bytes As Byte() = Guid.NewGuid().ToByteArray()
        Array.Copy(BitConverter.GetBytes(timestamp.ToUniversalTime().Ticks), bytes, 8)
        _value = New Guid(bytes)
    End Sub

    ''' <summary>
    ''' Text that is not a GUID throws FormatException.
    ''' </summary>
    Public Sub New(text As String)
        _value = New Guid(text)
    End Sub

    Public Function GetTimestamp() As DateTime
        Return New DateTime(BitConverter.ToInt64(_value.ToByteArray(), 0), DateTimeKind.Utc)
    End Function

    ''' <summary>
    ''' -1, 0 or 1 as the carried time is earlier than, equal to or later than the given time.
    ''' </summary>
    Public Function CompareTo(value As DateTime) As Integer
        Return GetTimestamp().CompareTo(value.ToUniversalTime())
    End Function

    Public Function IsEmpty() As Boolean
        Return _value = Guid.Empty
    End Function

    Public Function ToBytes() As Byte()
        Return _value.ToByteArray()
    End Function

    Public Overrides Function ToString() As String
        Return _value.ToString()
    End Function

End Class
