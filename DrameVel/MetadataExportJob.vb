Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class MetadataExportJob
  Inherits RecordReader

  Public Sub New(ByVal reader As IO.BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal persistence As DictionaryPersistence)
    _offset2 = offset
    _size = size
    _reader2 = reader
    _context = persistence
  End Sub

  Public Overrides Sub Parse()
    _context.SetKind(GetState())
    If _reader2 Is Nothing Then
      _isValid = False
      Return
    End If
    ReadEntry(_reader2, _offset2)
  End Sub

  Private Sub ReadEntry(ByVal reader As IO.BinaryReader, ByVal offset As Long)
    Dim entry As CacheEntry = Nothing
    Try
      entry = New CacheEntry(reader, offset)
    Catch ex As Exception
      _isValid = False
      Return
    End Try

    If entry.IsLocked() Then
      _isValid = False
      Return
    End If

    Dim values As New Dictionary(Of Integer, Object)
    values.Add(3, entry.GetIdentifier())
    values.Add(7, entry.GetFlags())
    values.Add(8, entry.GetOwner())
    If Not String.IsNullOrEmpty(entry.GetText()) Then
      values.Add(12, entry.GetText())
    End If
    If entry.GetRevision() > 0 AndAlso entry.GetRevision() < 65535 Then
      values.Add(4, entry.GetRevision())
    End If
    If entry.GetPayload() IsNot Nothing AndAlso entry.GetPayload().Length > 0 Then
      values.Add(13, entry.GetPayload())
    End If
    Dim data As Byte() = DictionarySerializer.Serialize(values)
    _context.StoreBytes(data, _offset2)
  End Sub

  Public Shared Function TryAdjustOffset(ByVal reader As IO.BinaryReader, ByVal found As Match, ByVal descriptor As ArtifactDescriptor) As Boolean
    Try
      reader.BaseStream.Seek(descriptor.GetTimestamp() - 2, IO.SeekOrigin.Begin)
      Dim marker As Short = reader.ReadInt16()
      If marker <> 0 AndAlso marker >= 0 Then
        descriptor.SetTimestamp(descriptor.GetTimestamp() - 2)
        Return True
      End If
      Return False
    Catch ex As Exception
      Return False
    End Try
  End Function
End Class
