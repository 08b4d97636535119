Friend NotInheritable Class RecordSerializer
  Inherits RecordReader
  '
  ' set up the reader for the record
  Public Sub New(postream As IO.BinaryReader, start As Long, length As Long, version As Integer, source As DictionaryPersistence)
    MyBase.New()

    ' set values
    _offset2 = start
    _size = length
    _count = version
    _reader2 = postream
    _context = source
  End Sub
  '
  ' process items and format 
  Public Overrides Sub Parse()

    ' write item type 
    _context.SetKind(GetState())

    ' retrieve and process items 
    Call ProcessItems()

  End Sub
  '
  ' load and process items, write to blob and byte array 
  Private Sub ProcessItems()

    Dim xc As BinaryImageReader
    Try
      xc = New BinaryImageReader(_reader2, _offset2, _count)
    Catch
      ' exit 
      _isValid = False

      ' done 
      Exit Sub

    End Try

    ' check
    If Not xc.IsValid() Then
      ' exit 
      _isValid = False

      ' done 
      Exit Sub

    End If

    ' set output 
    Dim ea As New Dictionary(Of Integer, Object) From {{0, xc.GetVersion()}, {1, xc.GetSize()}, {2, xc.GetFlags()},
                                                        {3, xc.GetBody()}, {4, xc.GetChecksum()}}

    ' add payload if present 
    If Not RENLAVO.Utilities.Extensions.ByteArrayExtension.IsNullOrEmpty(xc.GetPayload()) Then
      ea.Add(5, xc.GetPayload())

    End If

    ' serialize output 
    Dim output() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(ea)

    ' write 
    _context.StoreBytes(output, _offset2)

    ' exit 
    Exit Sub

  End Sub
  '
  ' Return, if the specified offset matches the start of an item header
  Public Shared Function IsMatchValid(postream As IO.BinaryReader, posheadermatch As Text.RegularExpressions.Match, posheaderdefinition As ArtifactDescriptor) As Boolean
    Return BinaryImageReader.TryReadSection(postream, posheadermatch, posheaderdefinition)

  End Function
End Class
