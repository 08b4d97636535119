' Parses one header region of a binary source and hands the result, as serialized dictionary
' bytes, to a shared DictionaryPersistence. The constructor only records the reader, the region's
' offset and length, a version number and the persistence. Parse does the work: it first sets the
' persistence's kind from GetState, then parses the region and stores the result. ValidateMatch is
' a static pass-through to ImageHeaderParser.TryLocateEntry.
Imports System.IO
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Serialization.DictionarySerializer

Friend NotInheritable Class DictionaryPayloadWriter
    Inherits RecordReader

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal length As Long, ByVal version As Integer, ByVal persistence As DictionaryPersistence)
        _offset2 = offset
        _size = length
        _count = version
        _reader2 = reader
        _context = persistence
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ProcessData()
    End Sub

    Private Sub ProcessData()
        Dim rawValues As New ImageHeaderParser(_reader2, _offset2, _size, _count)
        Dim invalid As Boolean = rawValues.GetIsInvalid()
        ' An invalid region only clears _isValid. The kind already set in Parse stays on the
        ' persistence, but no bytes are stored for this offset.
        If invalid Then
            _isValid = False
            Exit Sub
        End If

        ' The integer keys 0 to 23 tag each parsed field, so renumbering one changes the key under
        ' which that field appears in the stored bytes.
        Dim d = Serialize(New Dictionary(Of Integer, Object) From {{0, rawValues.GetMagicValue()}, {1, rawValues.GetMajorVersion()},
            {2, rawValues.GetMinorVersion()}, {3, rawValues.GetStreamCount()}, {4, rawValues.GetColumnCount()}, {5, rawValues.GetRowCount()}, {6, rawValues.GetTableMask()},
            {7, rawValues.GetPayloadSize()}, {8, rawValues.GetReserved36()}, {9, rawValues.GetTableOffset40()}, {10, rawValues.GetTableOffset44()}, {11, rawValues.GetIndexSize48()},
            {12, rawValues.GetIndexSize52()}, {13, rawValues.GetFlags56()}, {14, rawValues.GetFlags60()}, {15, rawValues.GetFlags64()},
            {16, rawValues.GetFlags68()}, {17, rawValues.GetFlags72()}, {18, rawValues.GetCount76()}, {19, rawValues.GetCount80()},
            {20, rawValues.GetCount84()}, {21, rawValues.GetCount88()}, {22, rawValues.GetFlags92()}, {23, rawValues.GetPayload()}})

        Dim res() As Byte = d
        _context.StoreBytes(res, _offset2)
    End Sub

    Public Shared Function ValidateMatch(ByVal reader As BinaryReader, ByVal match As System.Text.RegularExpressions.Match, ByVal artifact As ArtifactDescriptor) As Boolean
        Return ImageHeaderParser.TryLocateEntry(reader, match, artifact)
    End Function

End Class
