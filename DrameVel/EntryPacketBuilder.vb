Imports System.IO

Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Builds a dictionary from file version details. Keys 0 to 4 are always present, key 5 is
''' required, and keys 6 and 7 are added only when non-empty.
''' </summary>
Friend NotInheritable Class EntryPacketBuilder
  Inherits RecordReader

  Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal context As DictionaryPersistence)
    _offset2 = offset
    _size = size
    _reader2 = reader
    _context = context
  End Sub

  Public Overrides Sub Parse()
    _context.SetKind(GetState())
    BuildEntry()
  End Sub

  Private Sub BuildEntry()
    Dim versionReader As New VersionInfoReader(_reader2, _offset2, _size)
    If versionReader.IsEnabled() Then
      _isValid = False
      Return
    End If

    Dim values As New Dictionary(Of Integer, Object) From {
      {0, versionReader.GetSignature()},
      {1, versionReader.GetMajorVersion()},
      {2, versionReader.GetMinorVersion()},
      {3, versionReader.GetFileTime()},
      {4, versionReader.GetFileSize()}
    }

    If Not String.IsNullOrEmpty(versionReader.GetProductName()) Then
      values.Add(5, versionReader.GetProductName())
    Else
      ' Without a product name the entry is rejected and nothing is stored.
      _isValid = False
      Return
    End If

    If Not String.IsNullOrEmpty(versionReader.GetFileDescription()) Then
      values.Add(6, versionReader.GetFileDescription())
    End If

    If Not versionReader.GetIconData().IsNullOrEmpty() Then
      values.Add(7, versionReader.GetIconData())
    End If

    Dim data As Byte() = DictionarySerializer.Serialize(values)
    ' The entry is stored 20 bytes before the offset the reader started at.
    _context.StoreBytes(data, _offset2 - 20L)
  End Sub

End Class
