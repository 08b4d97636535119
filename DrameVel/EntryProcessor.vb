' Parses one record region as an XML payload and, if its root carries both required attributes,
' serializes the attribute map into the shared DictionaryPersistence, keyed by the region's start
' offset. Parse records the reader state in the context before extracting.
Imports RENLAVO.Utilities.Serialization
Imports System.IO
Imports System.Text.RegularExpressions

Friend Class EntryProcessor
  Inherits RecordReader

  Public Sub New(grantedBR As BinaryReader, grantedStart As Long, grantedSize As Long, grantedCount As Integer, grantedCdb As DictionaryPersistence)

    _offset2 = grantedStart
    _size = grantedSize
    _count = grantedCount
    _reader2 = grantedBR
    _context = grantedCdb

  End Sub

  Public Overrides Sub Parse()

    _context.SetKind(GetState())
    ExtractXml()

  End Sub

  Private Sub ExtractXml()

    Dim reader As New XmlPayloadReader2(_reader2, _offset2, _size, _count)

    If reader.IsParseFailed() Then
      _isValid = False
      Return
    End If

    ' A missing document skips the attribute check but still allows storing the attribute map.
    If reader.GetDocument() IsNot Nothing Then
      ' Both expected attribute names must be present, so the count of matching attributes must be
      ' exactly 2.
      If (From attribute In reader.GetDocument().Attributes()
          Where attribute.Name = StringResources2.GetString(-1982280049) Or attribute.Name = StringResources2.GetString(-1982321547)
          Select attribute).Count() <> 2 Then
        _isValid = False
        Return
      End If
    End If

    Dim values As Dictionary(Of String, Object) = reader.GetAttributeMap()

    ' A missing map stores nothing and leaves _isValid as it was.
    If values IsNot Nothing Then
      Dim bytes = DictionarySerializer.Serialize(values)
      _context.StoreBytes(bytes, _offset2)
    End If

  End Sub

  Public Shared Function AdvanceMatch(match As Match, descriptor As ArtifactDescriptor) As Boolean
    ' Records the length of the whole match (group 0) as the version, and always reports success.
    descriptor.SetVersion(match.Groups(0).Length)
    Return True
  End Function

End Class
