''' <summary>
''' The top dictionary of a binary property list read from a stream. A list whose top object is not
''' a dictionary, or that does not read, throws.
''' </summary>
Friend NotInheritable Class StreamDictionaryReader
    Inherits Dictionary(Of String, Object)

    Public Sub New(stream As IO.Stream, leaveOpen As Boolean)
        Dim top As Dictionary(Of String, Object) = TryCast(New StreamValueReader(leaveOpen).ReadFromStream(stream), Dictionary(Of String, Object))
        If top Is Nothing Then
            Throw New IO.InvalidDataException()
        End If
        For Each pair As KeyValuePair(Of String, Object) In top
            Add(pair.Key, pair.Value)
        Next
    End Sub

End Class
