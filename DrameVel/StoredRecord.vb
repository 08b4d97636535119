Imports System.IO
Imports RENLAVO.Utilities

''' <summary>
''' Holds one stored record: fixed header fields read at the owner's index offset, plus property
''' chunks read from the owner's data area. BuildDictionary flattens them into integer keys.
''' </summary>
Friend NotInheritable Class StoredRecord
  Inherits BinaryRecordBase
  Implements IExtendedBlob

  Public Sub New(itemTable As ShellItemTable, recordTable As RecordTable)
    MyBase.New(itemTable, recordTable)
  End Sub

#Region " Private fields "

  Private _length As Long
  Private _optionalOffset As Long?
  Private _flags As UInteger?
  Private _attributes As UInteger?
  Private _created As Date?
  Private _accessed As Date?
  Private _stamp As Long?
  Private _header As Byte()
  Private _name As String
  Private _path As String
  Private _checksum As Byte()
  Private _signature As Byte()

#End Region

#Region " Accessors "

  Public Function GetLength() As Long Implements IExtendedBlob.GetLength
    Return _length
  End Function

  Public Function GetOptionalOffset() As Long? Implements IExtendedBlob.GetOptionalOffset
    Return _optionalOffset
  End Function

  Public Function GetFlags() As UInteger? Implements IExtendedBlob.GetFlags
    Return _flags
  End Function

  Public Function GetAttributes() As UInteger? Implements IExtendedBlob.GetAttributes
    Return _attributes
  End Function

  Public Function GetCreated() As Date? Implements IExtendedBlob.GetCreated
    Return _created
  End Function

  Public Function GetAccessed() As Date? Implements IExtendedBlob.GetAccessed
    Return _accessed
  End Function

  Public Function GetStamp() As Long? Implements IExtendedBlob.GetStamp
    Return _stamp
  End Function

  Public Function GetHeader() As Byte() Implements IExtendedBlob.GetHeader
    Return _header
  End Function

  Public Function GetName() As String Implements IExtendedBlob.GetName
    Return _name
  End Function

  Public Function GetPath() As String Implements IExtendedBlob.GetPath
    Return _path
  End Function

  Public Function GetChecksum() As Byte() Implements IExtendedBlob.GetChecksum
    Return _checksum
  End Function

  Public Function GetSignature() As Byte() Implements IExtendedBlob.GetSignature
    Return _signature
  End Function

#End Region

#Region " Public methods "

  Public Overrides Sub ReadFrom(reader As BinaryReader)
    ReadInternal(reader)
  End Sub

  Public Overrides Function BuildDictionary() As Dictionary(Of Integer, Object)
    ' A flagged record yields Nothing instead of a dictionary, so callers must handle a null
    ' result.
    If IsFlagged() Then
      Return Nothing
    Else
      Dim result As New Dictionary(Of Integer, Object)
      ' Key 1 is always present. Keys 6 to 16 appear only when the field was actually read, so an
      ' absent key means "not read", never zero or empty.
      result.Add(1, GetLength())
      If GetOptionalOffset().HasValue Then result.Add(6, GetOptionalOffset())
      If GetFlags().HasValue Then result.Add(7, GetFlags())
      If GetAttributes().HasValue Then result.Add(8, GetAttributes())
      If GetCreated().HasValue Then result.Add(9, GetCreated())
      If GetAccessed().HasValue Then result.Add(10, GetAccessed())
      If GetStamp().HasValue Then result.Add(11, GetStamp())
      If GetHeader() IsNot Nothing Then result.Add(12, GetHeader())
      If GetName() IsNot Nothing Then result.Add(13, GetName())
      If GetPath() IsNot Nothing Then result.Add(14, GetPath())
      If GetChecksum() IsNot Nothing Then result.Add(15, GetChecksum())
      If GetSignature() IsNot Nothing Then result.Add(16, GetSignature())
      ' Key 0 carries the joined messages and is added only when at least one message was
      ' collected.
      If Names.Count > 0 Then result.Add(0, JoinNames(Names))
      Return result
    End If
  End Function

#End Region

#Region " Private methods "

  Private Sub ReadInternal(reader As BinaryReader)
    ReadFixedHeader(reader, Owner.GetHeader().GetVersion())
    ReadProperties(reader, Owner)
  End Sub

  Private Sub ReadFixedHeader(reader As BinaryReader, format As Byte)
    reader.BaseStream.Seek(Owner.GetIndexOffset(), SeekOrigin.Begin)
    ' Only format 6 reads fixed fields. For any other format, _length stays 0 and the nullable
    ' fields stay Nothing, so keys 6 to 11 are left out.
    Select Case format
      Case 6
        ReadFixedFields(reader)
    End Select
  End Sub

  ''' <summary>
  ''' This layout is 8+8+4+4+8+8 = 40 bytes, read in this exact order. Reordering the reads shifts
  ''' every later field.
  ''' </summary>
  Private Sub ReadFixedFields(reader As BinaryReader)
    _length = reader.ReadInt64
    _optionalOffset = reader.ReadInt64
    _flags = reader.ReadUInt32
    _attributes = reader.ReadUInt32
    _created = DateConverter.FromFiletime(reader.ReadInt64)
    _accessed = DateConverter.FromFiletime(reader.ReadInt64)
  End Sub

  Private Sub ReadProperties(reader As BinaryReader, table As ShellItemTable)
    Dim propertyItem As FileEntry = Nothing
    For Each chunkMetadata As VersionInfo In Owner.GetPrimaryEntries()
      ' Each chunk is located relative to the data offset. For example, data offset 512 and minor
      ' 24 seek to byte 536.
      reader.BaseStream.Seek(Owner.GetDataOffset() + chunkMetadata.GetMinor(), SeekOrigin.Begin)
      propertyItem = Context.GetEntry(chunkMetadata.GetMajor())
      ' Majors 256 to 260 select a field. A repeated major overwrites the earlier value, and other
      ' majors are not stored.
      Select Case chunkMetadata.GetMajor()
        Case 256
          _header = BinaryValueReader.ReadBytes(reader, chunkMetadata, propertyItem)
        Case 257
          _name = BinaryValueReader.ReadString(reader, chunkMetadata, propertyItem)
        Case 258
          _path = BinaryValueReader.ReadString(reader, chunkMetadata, propertyItem)
        Case 259
          _checksum = BinaryValueReader.ReadBytes(reader, chunkMetadata, propertyItem)
        Case 260
          _signature = BinaryValueReader.ReadBytes(reader, chunkMetadata, propertyItem)
      End Select
      ' This runs for every chunk, including ones with an unrecognised major.
      BinaryValueReader.AddFormattedMessage(Names, chunkMetadata, propertyItem)
    Next
  End Sub

#End Region

End Class
