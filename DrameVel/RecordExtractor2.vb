' Reads one named entry header from a stream and validates its name. If both succeed, it
' serializes the header's values into a dictionary and stores the bytes in the shared persistence
' context, keyed by the header's position. Parse first records the reader's state as the context
' kind and then reads the entry. A failed header read or an invalid name sets _isValid to False,
' and exceptions are logged, not rethrown.
Imports System.IO
Imports RENLAVO.Utilities.Serialization
Imports Serilog

Friend NotInheritable Class RecordExtractor2
    Inherits RecordReader

    Public Sub New(mainTree As BinaryReader, position As Long,
        size As Long, count As Integer, setData As DictionaryPersistence)
        MyBase.New
        _offset2 = position
        _size = size
        _count = count
        _reader2 = mainTree
        _context = setData
    End Sub

    Public Overrides Sub Parse()
        ' The kind is set before reading, so it is recorded even when the entry later proves
        ' invalid.
        _context.SetKind(GetState())
        ReadEntry()
    End Sub

    Private Sub ReadEntry()
        Dim header As New NamedEntryHeader

        Try
            ' The header begins 8 bytes before the stored offset; an offset of 1000 starts the
            ' read at 992.
            _reader2.BaseStream.Position = _offset2 - 8L

            If Not header.TryRead(_reader2) Then
                _isValid = False
                Return
            End If

            Dim link As New LinkSpecifier(header.GetName())

            If Not (link.GetIsValid()) Then
                _isValid = False

                Return
            End If

            ' Keys 2, 3 and 4 hold the first value, the second value and the name, and whatever
            ' reads these bytes back relies on those integer keys.
            Dim vb As Byte() = DictionarySerializer.Serialize(New Dictionary(Of Integer, Object) From {
                                                                             {3, header.GetSecondValue()},
                                                                             {2, header.GetFirstValue()},
                                                                             {4, header.GetName()}
                                                                             })
            _context.StoreBytes(vb, header.GetPosition())
        Catch ex As Exception
            Log.Error(ex, StringResources2.GetString(-1982303798))
        End Try
    End Sub
End Class
