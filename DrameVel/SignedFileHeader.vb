' Reads a section header and an optional length-prefixed payload from a binary stream. ReadFrom
' takes the signature and compression flags from the header's validity and error results. It then
' searches a bounded window ahead for a marker, whose four preceding bytes hold the payload
' length.
Imports RENLAVO.Utilities

Friend NotInheritable Class SignedFileHeader : Implements IBinaryReadable

#Region " Private context "

   Private _headerBytes As Byte()
   Private _header As SectionHeader
   Private _hasSignature As Boolean
   Private _isCompressed As Boolean
   Private _payload As Byte()

#End Region

#Region " Values "

   Public Function GetHeaderBytes() As Byte()
      Return _headerBytes
   End Function

   Public Function GetHeader() As SectionHeader
      Return _header
   End Function

   Public Function GetHasSignature() As Boolean
      Return _hasSignature
   End Function

   Public Function GetIsCompressed() As Boolean
      Return _isCompressed
   End Function

   Public Function GetPayload() As Byte()
      Return _payload
   End Function

#End Region

#Region " Reading "

   Public Sub ReadFrom(ByVal reader As IO.BinaryReader) Implements IBinaryReadable.ReadFrom
      _header = New SectionHeader()
      _header.ReadFrom(reader)
      _hasSignature = _header.GetIsValid()
      _isCompressed = _header.GetHasError()
      ' The window is 204800 bytes or whatever remains of the stream, whichever is smaller.
      Dim searchLength As Long = Math.Min(204800L, reader.BaseStream.Length - reader.BaseStream.Position)
      Dim patternPosition As Long = New StreamSearcher(reader.BaseStream, reader.BaseStream.Position, searchLength).FindPattern(StringResources2.GetString(-1982290064))
      ' A marker found at position 0 is treated as not found. A stored length of zero or less
      ' leaves the payload Nothing.
      If patternPosition > 0L Then
         reader.BaseStream.Seek(patternPosition - 4L, IO.SeekOrigin.Begin)
         Dim length As Integer = reader.ReadInt32()
         If length > 0 Then
            ' The length is capped at 204800 and then at the bytes left after the marker. For
            ' example, a marker at 1000 in a 1500-byte stream with length 800 reads 500 bytes,
            ' starting at the marker itself.
            If length > 204800 Then
               length = 204800
            End If
            If patternPosition + length > reader.BaseStream.Length Then
               length = CInt(reader.BaseStream.Length - patternPosition)
            End If
            _payload = reader.ReadBytes(length)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Consumes a four-byte zero. Any other value is put back by seeking four bytes back, which
   ''' leaves the position unchanged.
   ''' </summary>
   Public Shared Function TryConsumeTerminator(ByVal reader As IO.BinaryReader) As Boolean
      If reader.ReadInt32() = 0 Then
         Return True
      Else
         reader.BaseStream.Seek(-4L, IO.SeekOrigin.Current)
         Return False
      End If
   End Function

#End Region

End Class
