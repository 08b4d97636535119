Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions
Imports Serilog

Friend NotInheritable Class BinaryPlistReader
  Public Shared Function ReadHeader(ByVal reader As IO.BinaryReader) As PlistHeader
    Dim header As New PlistHeader() With {.IsMagicInvalid = True}

    header.Magic = New Byte(5) {}
    header.Magic = reader.ReadBytes(6)

    If Not System.Text.Encoding.UTF8.GetString(header.Magic) = StringResources2.GetString(-1982323187) Then Return header

    header.Version = New Byte(1) {}
    header.Version = reader.ReadBytes(2)

    If Not New String(System.Text.Encoding.UTF8.GetChars(header.Version, 0, 1)) = StringResources2.GetString(-1982320308) Then Return header

    header.IsMagicInvalid = False
    Return header
  End Function

  Public Shared Function ReadTrailer(ByVal reader As IO.BinaryReader, ByVal length As Long) As PlistTrailer
    Dim trailer As New PlistTrailer() With {.IsInvalid = True}

    reader.BaseStream.Seek(-32, IO.SeekOrigin.[End])

    trailer.Padding = New Byte(4) {}
    trailer.Padding = reader.ReadBytes(5)
    trailer.SortVersion = reader.ReadByte()
    trailer.OffsetIntSize = reader.ReadByte()
    trailer.ObjectRefSize = reader.ReadByte()

    If trailer.OffsetIntSize < 1 OrElse trailer.ObjectRefSize < 1 Then Return trailer

    trailer.ObjectCount = reader.ReadUInt64BE()

    If trailer.ObjectCount < 1 Then Return trailer

    Dim tableSize As ULong = trailer.ObjectCount * trailer.OffsetIntSize

    If tableSize < 1 Then Return trailer
    If trailer.ObjectRefSize < 8 AndAlso CULng(1L << (8 * trailer.ObjectRefSize)) <= trailer.ObjectCount Then Return trailer

    trailer.RootObjectRef = reader.ReadUInt64BE()

    If trailer.ObjectCount <= trailer.RootObjectRef Then Return trailer

    trailer.OffsetTableOffset = reader.ReadUInt64BE()

    If trailer.OffsetTableOffset < 9 Then Return trailer
    If length - 32 <= trailer.OffsetTableOffset Then Return trailer

    Dim objectsSize As ULong = trailer.OffsetTableOffset - 8UL
    If length <> 8 + objectsSize + tableSize + 32 Then Return trailer

    If trailer.OffsetIntSize < 8 AndAlso CULng(1L << (8 * trailer.OffsetIntSize)) <= trailer.OffsetTableOffset Then Return trailer

    trailer.IsInvalid = False

    Return trailer
  End Function

  Public Shared Function ReadOffsetTable(ByVal reader As IO.BinaryReader, ByVal trailer As PlistTrailer) As ULong()
    reader.BaseStream.Seek(CLng(trailer.OffsetTableOffset), IO.SeekOrigin.Begin)

    Dim offsets(CInt(trailer.ObjectCount - 1)) As ULong

    For i As Integer = 0 To CInt(trailer.ObjectCount - 1)
      offsets(i) = ReadSizedInteger(reader, trailer.OffsetIntSize)
    Next

    Return offsets
  End Function

  Public Shared Function ReadSizedInteger(ByVal reader As IO.BinaryReader, ByVal size As Byte) As ULong
    Dim value As ULong
    Select Case size
      Case 1 : value = CULng(reader.ReadByte())
      Case 2 : value = reader.ReadUInt16BE()
      Case 4 : value = reader.ReadUInt32BE()
      Case 8 : value = reader.ReadUInt64BE()
      Case Else
        For i As Integer = 0 To size - 1
          value = (value << 8) + reader.ReadByte()
        Next
    End Select
    Return value
  End Function

  Public Shared Function ReadObject(ByVal reader As IO.BinaryReader, ByVal document As PlistDocument, ByVal index As ULong, ByVal depth As Integer) As Object
    Dim marker As Byte

    If index >= document.ObjectOffsets.Count Then Return Nothing
    reader.BaseStream.Seek(CLng(document.ObjectOffsets(CInt(index))), IO.SeekOrigin.Begin)

    Try
      marker = reader.ReadByte
    Catch ex As Exception
      Log.Error(ex, StringResources2.GetString(-1982323144))
      Return Nothing
    End Try

    Select Case CByte(marker And &HF0)
      Case 0 : Return ReadSimpleValue(marker)
      Case &H10 : Return ReadIntegerValue(reader, marker)
      Case &H20 : Return ReadRealValue(reader, marker)
      Case &H30 : Return ReadDateValue(reader, marker)
      Case &H40 : Return ReadDataValue(reader, marker)
      Case &H50 : Return ReadStringValue(reader, marker)
      Case &H60 : Return ReadStringValue(reader, marker)
      Case &H80 : Return Nothing
      Case &HC0 : Return Nothing
      Case &HA0
        Dim items As New List(Of Object)
        ReadArrayInto(items, reader, document, marker, depth + 1)
        Return items
      Case &HD0
        Dim entries As New Dictionary(Of String, Object)
        ReadDictionaryInto(entries, reader, document, marker, depth + 1)
        Return entries
    End Select

    Return Nothing
  End Function

  Public Shared Function ReadSimpleValue(ByVal marker As Byte) As Object
    Select Case CByte(marker And &HF)
      Case 0 : Return Nothing
      Case 8 : Return False
      Case 9 : Return True
      Case &HF : Return Nothing
      Case Else : Return Nothing
    End Select
  End Function

  Public Shared Function ReadIntegerValue(ByVal reader As IO.BinaryReader, ByVal marker As Byte) As Long
    Dim value As Long
    Dim span As Long = GetByteSpan(marker)
    If span > 8 Then Return 0
    value = 0
    For i As Long = 0 To span - 1
      Dim current As Byte = reader.ReadByte()
      value = value << 8 Or current And &HFF
    Next
    Return value
  End Function

  Public Shared Function ReadRealValue(ByVal reader As IO.BinaryReader, ByVal marker As Byte) As Double
    Dim span As Long = GetByteSpan(marker)
    If span <> 4 AndAlso span <> 8 Then Return 0.0#

    Dim value As Double = 0.0#

    If span = 4 Then
      value = reader.ReadSingleBE
    ElseIf span = 8 Then
      value = reader.ReadDoubleBE
    End If

    Return value
  End Function

  Public Shared Function ReadDateValue(ByVal reader As IO.BinaryReader, ByVal marker As Byte) As String
    If GetByteSpan(marker) <> 8 Then Return Nothing
    Return DateConverter.FromMacAbsolute(reader.ReadDoubleBE).ToString(StringResources2.GetString(-1982323105))
  End Function

  Public Shared Function ReadDataValue(ByVal reader As IO.BinaryReader, ByVal marker As Byte) As String
    Dim count As Long = ReadObjectCount(reader, marker)
    If Not FitsInStream(reader, count, 1) Then Return Nothing
    Return Convert.ToBase64String(reader.ReadBytes(CInt(count)), Base64FormattingOptions.None)
  End Function

  Public Shared Function ReadStringValue(ByVal reader As IO.BinaryReader, ByVal marker As Byte) As String
    Dim count As Long = ReadObjectCount(reader, marker)
    If count = 0 Then Return String.Empty

    Dim unitSize As Long = If(CByte(marker And &HF0) = &H60, 2L, 1L)
    If Not FitsInStream(reader, count, unitSize) Then Return Nothing

    Select Case CByte(marker And &HF0)
      Case &H50
        Return reader.ReadAnsiString(CInt(count), 65001)
      Case &H60
        Return reader.ReadUnicodeStringBE(CInt(count * 2))
      Case Else
        Return Nothing
    End Select
  End Function

  Public Shared Sub ReadArrayInto(ByVal items As List(Of Object), ByVal reader As IO.BinaryReader, ByVal document As PlistDocument, ByVal marker As Byte, ByVal depth As Integer)
    If depth >= 30 Then Return

    Dim count As Long = ReadObjectCount(reader, marker)
    If Not FitsInStream(reader, count, document.Trailer.ObjectRefSize) Then Return
    Dim refs(CInt(count - 1)) As ULong
    For i As Integer = 0 To CInt(count - 1)
      refs(i) = ReadSizedInteger(reader, document.Trailer.ObjectRefSize)
      If refs(i) < 0 OrElse refs(i) > document.Trailer.ObjectCount - 1 Then Return
    Next

    For i As Integer = 0 To CInt(count - 1)
      Dim ref As ULong = refs(i)
      Dim item As Object = ReadObject(reader, document, ref, depth)
      If item Is Nothing Then Exit For
      items.Add(item)
    Next
  End Sub

  Public Shared Sub ReadDictionaryInto(ByVal entries As Dictionary(Of String, Object), ByVal reader As IO.BinaryReader, ByVal document As PlistDocument, ByVal marker As Byte, ByVal depth As Integer)
    If depth >= 30 Then Return

    Dim count As Long = ReadObjectCount(reader, marker)
    If count = 0 Then Return
    If Not FitsInStream(reader, count, 2L * document.Trailer.ObjectRefSize) Then Return

    Dim pairs(CInt(count - 1)) As ObjectRefPair
    For i As Integer = 0 To CInt(count - 1)
      pairs(i).KeyRef = ReadSizedInteger(reader, document.Trailer.ObjectRefSize)
      If pairs(i).KeyRef < 0 OrElse pairs(i).KeyRef > document.Trailer.ObjectCount - 1 Then Return
    Next

    For i As Integer = 0 To CInt(count - 1)
      pairs(i).ValueRef = ReadSizedInteger(reader, document.Trailer.ObjectRefSize)
      If pairs(i).ValueRef < 0 Then Return
    Next

    If pairs.Where(Function(pair) pair.KeyRef = document.Trailer.RootObjectRef Or pair.ValueRef = document.Trailer.RootObjectRef).Count > 0 Then Return

    For i As Integer = 0 To CInt(count - 1)
      Dim ref As ULong = pairs(i).KeyRef
      Dim key As Object = ReadObject(reader, document, ref, depth)
      If key Is Nothing Then Continue For
      Dim keyText As String = key.ToString
      ref = pairs(i).ValueRef
      Dim value As Object = ReadObject(reader, document, ref, depth)
      entries(keyText) = value
    Next
  End Sub

  Public Shared Function ReadObjectCount(ByVal reader As IO.BinaryReader, ByVal marker As Byte) As Long
    Dim count As Long = marker And &HF
    If count = &HF Then

      Dim sizeMarker As Byte = reader.ReadByte()
      If (sizeMarker And &HF0) <> &H10 Then Return 0
      Dim size As Integer = 1 << (sizeMarker And &HF)
      Dim value As Long = 0
      For i As Integer = 0 To size - 1
        Dim current As Byte = reader.ReadByte()
        value = value << 8 Or current
      Next
      count = value

    End If
    Return count
  End Function

  Private Shared Function FitsInStream(ByVal reader As IO.BinaryReader, ByVal count As Long, ByVal elementSize As Long) As Boolean
    If count < 0 OrElse elementSize < 1 Then Return False
    Dim remaining As Long = reader.BaseStream.Length - reader.BaseStream.Position
    If remaining < 0 Then Return False
    Return count <= remaining \ elementSize AndAlso count <= Integer.MaxValue
  End Function

  Public Shared Function GetByteSpan(ByVal marker As Byte) As Long
    Dim span As Long = marker And &HF
    span = 1 << CInt(span)
    Return span
  End Function

  Friend Structure PlistTrailer
    Public IsInvalid As Boolean
    Public Padding() As Byte
    Public SortVersion As Byte
    Public OffsetIntSize As Byte
    Public ObjectRefSize As Byte
    Public ObjectCount As UInt64

    Public RootObjectRef As UInt64
    Public OffsetTableOffset As UInt64

    Public Function HasInvalidFlag() As Boolean
      Return IsInvalid
    End Function
  End Structure

  Friend Structure PlistHeader
    Public IsMagicInvalid As Boolean
    Public Magic() As Byte
    Public Version() As Byte

    Public Function CheckMagicInvalid() As Boolean
      Return IsMagicInvalid
    End Function
  End Structure

  Friend Structure ObjectRefPair
    Public ValueRef As UInt64
    Public KeyRef As UInt64
  End Structure

  Friend Structure PlistDocument
    Public Header As PlistHeader
    Public ObjectOffsets() As UInt64
    Public Trailer As PlistTrailer
  End Structure
End Class
