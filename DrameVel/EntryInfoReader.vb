' Decodes one entry record from a shared BinaryReader and exposes its fields through getters. The
' constructor reads a 16-bit value at offset+2 to locate the variable-data region. ReadFields then
' reads the fixed fields that follow and uses an EntryList to find tagged values 256 to 260 inside
' that region. The stream position is left wherever the last read stopped. Any exception during
' construction, or an entry list that reports it cannot read more, ends in SetEnabled(True) and
' leaves the remaining fields at their defaults.
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class EntryInfoReader
    Inherits FieldReaderBase

    Private _reader As BinaryReader
    Private _offset As Long
    Private _maxOffset As Long
    ''' <summary>
    ''' Absolute stream position of the variable-data region: offset plus the signed 16-bit value
    ''' stored at offset+2, e.g. offset 1000 and a stored 72 give 1072.
    ''' </summary>
    Private _dataStart As Long
    Private _streamLength As Long
    Private _dataSize As Long
    Private _dataOffset As Long
    Private _flagsA As UInteger
    Private _flagsB As UInteger
    Private _flagsC As UInteger
    Private _createdTime As DateTime
    Private _modifiedTime As DateTime
    Private _accessedTime As DateTime
    Private _attributes As UInteger
    Private _sequenceNumber As Long
    Private _name As String
    Private _headerBytes As Byte() = Nothing
    Private _extraBytes As Byte() = Nothing
    ''' <summary>
    ''' Unlike the name and byte fields, the description defaults to an empty string rather than
    ''' Nothing when tag 259 is absent.
    ''' </summary>
    Private _description As String = String.Empty
    Private _trailerBytes As Byte() = Nothing

    Public Sub New(reader As BinaryReader, offset As Long, maxOffset As Long)
        Try
            _reader = reader
            _offset = offset
            _maxOffset = maxOffset
            _reader.BaseStream.Seek(offset + 2L, SeekOrigin.Begin)
            _dataStart = reader.ReadInt16() + offset
            _streamLength = _reader.BaseStream.Length
            ' ReadFields continues from offset+4, directly after the 16-bit value.
            ReadFields()
        Catch ex As Exception
            SetEnabled(True)
        End Try
    End Sub

    Public Function GetDataSize() As Long
        Return _dataSize
    End Function

    Public Function GetDataOffset() As Long
        Return _dataOffset
    End Function

    Public Function GetFlagsA() As UInteger
        Return _flagsA
    End Function

    Public Function GetFlagsB() As UInteger
        Return _flagsB
    End Function

    Public Function GetFlagsC() As UInteger
        Return _flagsC
    End Function

    Public Function GetCreatedTime() As DateTime
        Return _createdTime
    End Function

    Public Function GetModifiedTime() As DateTime
        Return _modifiedTime
    End Function

    Public Function GetAccessedTime() As DateTime
        Return _accessedTime
    End Function

    Public Function GetAttributes() As UInteger
        Return _attributes
    End Function

    Public Function GetSequenceNumber() As Long
        Return _sequenceNumber
    End Function

    Public Function GetName() As String
        Return _name
    End Function

    Public Function GetHeaderBytes() As Byte()
        Return _headerBytes
    End Function

    Public Function GetExtraBytes() As Byte()
        Return _extraBytes
    End Function

    Public Function GetDescription() As String
        Return _description
    End Function

    Public Function GetTrailerBytes() As Byte()
        Return _trailerBytes
    End Function

    Private Sub ReadFields()
        ' The fixed fields take 64 bytes in this order: two Int64, three UInt32, three Int64
        ' timestamps converted by DateConverter.FromFiletime, one UInt32 and one Int64.
        _dataSize = _reader.ReadInt64()
        _dataOffset = _reader.ReadInt64()
        _flagsA = _reader.ReadUInt32()
        _flagsB = _reader.ReadUInt32()
        _flagsC = _reader.ReadUInt32()
        _createdTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _modifiedTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _accessedTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _attributes = _reader.ReadUInt32()
        _sequenceNumber = _reader.ReadInt64()
        ' Each pair maps a tag (Row) to a position relative to _dataStart (Column), and
        ' GetEntryLength gives that value's byte count.
        Dim entries As New EntryList(_reader, _dataStart, 260, _maxOffset, 32768)
        entries.ReadEntries()
        If Not entries.CanReadMore() Then
            SetEnabled(True)
            Return
        End If
        Dim length As Long
        Dim index As Integer
        Dim pair As ColumnPair
        ' Tags outside 256 to 260 are skipped, and a repeated tag overwrites the earlier value;
        ' e.g. Row 256 with Column 8 reads the name at _dataStart + 8.
        For index = 0 To entries.Count - 1
            pair = entries(index)
            Select Case pair.Row
                Case 256
                    _reader.BaseStream.Seek(_dataStart + pair.Column, SeekOrigin.Begin)
                    length = entries.GetEntryLength(index)
                    _name = ReadUnicodeText(_reader, length)
                Case 257
                    _reader.BaseStream.Seek(_dataStart + pair.Column, SeekOrigin.Begin)
                    length = entries.GetEntryLength(index)
                    _headerBytes = ReadOptionalBytes(_reader, CInt(length))
                Case 258
                    _reader.BaseStream.Seek(_dataStart + pair.Column, SeekOrigin.Begin)
                    length = entries.GetEntryLength(index)
                    _extraBytes = ReadOptionalBytes(_reader, CInt(length))
                Case 259
                    _reader.BaseStream.Seek(_dataStart + pair.Column, SeekOrigin.Begin)
                    length = entries.GetEntryLength(index)
                    _description = ReadUnicodeText(_reader, length)
                Case 260
                    _reader.BaseStream.Seek(_dataStart + pair.Column, SeekOrigin.Begin)
                    length = entries.GetEntryLength(index)
                    _trailerBytes = ReadOptionalBytes(_reader, CInt(length))
            End Select
        Next
    End Sub

End Class
