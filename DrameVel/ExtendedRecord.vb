Imports System.IO

''' <summary>
''' Reads a flag block whose layout depends on the header version, then tagged entries, and exposes
''' both through GetFieldMap.
''' </summary>
Friend NotInheritable Class ExtendedRecord
    Inherits BinaryRecordBase2

    Public Sub New(table As ShellItemTable, records As RecordTable)
        MyBase.New(table, records)
    End Sub

    Private _flagOne As Boolean?
    Private _flagTwo As Boolean?
    Private _flagThree As Boolean?
    Private _flagFour As Boolean?
    Private _flagFive As Boolean?
    Private _flagSix As Boolean?
    Private _flagSeven As Boolean?
    Private _extendedId As Long?
    Private _extendedText As String

    Public Function ReadFlagOne() As Boolean?
        Return _flagOne
    End Function

    Public Function ReadFlagTwo() As Boolean?
        Return _flagTwo
    End Function

    Public Function ReadFlagThree() As Boolean?
        Return _flagThree
    End Function

    Public Function ReadFlagFour() As Boolean?
        Return _flagFour
    End Function

    Public Function ReadFlagFive() As Boolean?
        Return _flagFive
    End Function

    Public Function ReadFlagSix() As Boolean?
        Return _flagSix
    End Function

    Public Function ReadFlagSeven() As Boolean?
        Return _flagSeven
    End Function

    Public Function ReadExtendedId() As Long?
        Return _extendedId
    End Function

    Public Function ReadExtendedText() As String
        Return _extendedText
    End Function

    Public Overrides Sub ReadFrom(reader As BinaryReader)
        ReadRecord(reader)
    End Sub

    ''' <summary>
    ''' Keys are fixed field numbers, not read order: flagOne is 6 and flagTwo is 5, flagSix is 20
    ''' and flagSeven is 19. Dictionary.Add throws on a repeated key, so each number must stay
    ''' unique. Absent values are left out rather than stored as Nothing.
    ''' </summary>
    Public Overrides Function GetFieldMap() As Dictionary(Of Integer, Object)
        If GetIsReady() Then
            Return Nothing
        End If

        Dim map As New Dictionary(Of Integer, Object)
        If GetFlagA().HasValue Then map.Add(1, GetFlagA())
        If GetFlagB().HasValue Then map.Add(2, GetFlagB())
        If GetFlagC().HasValue Then map.Add(3, GetFlagC())
        If GetIntValue().HasValue Then map.Add(4, GetIntValue())
        If ReadFlagOne().HasValue Then map.Add(6, ReadFlagOne())
        If ReadFlagTwo().HasValue Then map.Add(5, ReadFlagTwo())
        If ReadFlagThree().HasValue Then map.Add(16, ReadFlagThree())
        If ReadFlagFour().HasValue Then map.Add(17, ReadFlagFour())
        If ReadFlagFive().HasValue Then map.Add(18, ReadFlagFive())
        If ReadFlagSix().HasValue Then map.Add(20, ReadFlagSix())
        If ReadFlagSeven().HasValue Then map.Add(19, ReadFlagSeven())
        If GetLongValueA().HasValue Then map.Add(7, GetLongValueA())
        If Not String.IsNullOrEmpty(GetTextA()) Then map.Add(8, GetTextA())
        If GetUIntValue().HasValue Then map.Add(9, GetUIntValue())
        If GetGuidA().HasValue Then map.Add(10, GetGuidA())
        If GetLongValueB().HasValue Then map.Add(11, GetLongValueB())
        If GetGuidB().HasValue Then map.Add(12, GetGuidB())
        If Not String.IsNullOrEmpty(GetTextB()) Then map.Add(13, GetTextB())
        If Not String.IsNullOrEmpty(GetTextC()) Then map.Add(14, GetTextC())
        If ReadExtendedId().HasValue Then map.Add(15, ReadExtendedId())
        ' Unlike the other texts, an empty extended text is still added; only Nothing is skipped.
        If ReadExtendedText() IsNot Nothing Then map.Add(21, ReadExtendedText())
        Return map
    End Function

    Private Sub ReadRecord(reader As BinaryReader)
        ReadVersionedFlags(reader, _context.GetHeader().GetVersion())
        ReadEntries(reader, _context)
    End Sub

    ''' <summary>
    ''' A version with no matching case reads no flags at all.
    ''' </summary>
    Private Sub ReadVersionedFlags(reader As BinaryReader, version As Byte)
        ' The flag block always starts at the index offset, wherever the reader stood before.
        reader.BaseStream.Seek(_context.GetIndexOffset(), SeekOrigin.Begin)
        Select Case version
            Case 4
                ReadVersion4(reader)
            Case 5
                ReadVersion5(reader)
            Case 10
                ReadVersion10(reader)
            Case 11
                ReadVersion11(reader)
        End Select
    End Sub

    Private Sub ReadVersion4(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = reader.ReadInt32()
    End Sub

    Private Sub ReadVersion5(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = reader.ReadInt32()
        _flagOne = BinaryValueReader.ReadNullableBool(reader)
    End Sub

    ''' <summary>
    ''' Version 10 stores flagTwo before flagOne and has no flagSix. Swapping these two reads would
    ''' assign each value to the other flag.
    ''' </summary>
    Private Sub ReadVersion10(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = reader.ReadInt32()
        _flagTwo = BinaryValueReader.ReadNullableBool(reader)
        _flagOne = BinaryValueReader.ReadNullableBool(reader)
        _flagThree = BinaryValueReader.ReadNullableBool(reader)
        _flagFour = BinaryValueReader.ReadNullableBool(reader)
        _flagFive = BinaryValueReader.ReadNullableBool(reader)
        _flagSeven = BinaryValueReader.ReadNullableBool(reader)
    End Sub

    ''' <summary>
    ''' Version 11 reads flagOne before flagTwo and places flagSix between flagFive and flagSeven.
    ''' </summary>
    Private Sub ReadVersion11(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = reader.ReadInt32()
        _flagOne = BinaryValueReader.ReadNullableBool(reader)
        _flagTwo = BinaryValueReader.ReadNullableBool(reader)
        _flagThree = BinaryValueReader.ReadNullableBool(reader)
        _flagFour = BinaryValueReader.ReadNullableBool(reader)
        _flagFive = BinaryValueReader.ReadNullableBool(reader)
        _flagSix = BinaryValueReader.ReadNullableBool(reader)
        _flagSeven = BinaryValueReader.ReadNullableBool(reader)
    End Sub

    Private Sub ReadEntries(reader As BinaryReader, table As ShellItemTable)
        For Each entry As VersionInfo In _context.GetPrimaryEntries()
            ' Each entry seeks from the data offset by its minor value, so entries need not be
            ' contiguous and a misread length cannot shift the next entry.
            reader.BaseStream.Seek(_context.GetDataOffset() + entry.GetMinor(), SeekOrigin.Begin)
            Dim fileEntry As FileEntry = _writerContext.GetEntry(entry.GetMajor())
            ' The major value selects the field. An unknown tag stores nothing, and a repeated tag
            ' overwrites the earlier value.
            Select Case entry.GetMajor()
                Case 256
                    _longValueA = reader.ReadInt64()
                Case 257
                    _textA = BinaryValueReader.ReadString(reader, entry, fileEntry)
                Case 258
                    _uintValue = reader.ReadUInt32()
                Case 259
                    _guidA = BinaryValueReader.ReadGuid(reader)
                Case 260
                    _longValueB = reader.ReadInt64()
                Case 261
                    _guidB = BinaryValueReader.ReadGuid(reader)
                Case 262
                    _textB = BinaryValueReader.ReadString(reader, entry, fileEntry)
                Case 263
                    _textC = BinaryValueReader.ReadString(reader, entry, fileEntry)
                Case 264
                    _extendedId = reader.ReadInt64()
                Case 265
                    _extendedText = BinaryValueReader.ReadString(reader, entry, fileEntry)
            End Select
            ' Every entry, including one with an unknown tag, is passed on here after its value is
            ' read.
            BinaryValueReader.AddFormattedMessage(_names, entry, fileEntry)
        Next
    End Sub
End Class
