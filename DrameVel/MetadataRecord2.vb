' Reads one table record into nullable fields and turns it into a dictionary keyed by fixed
' integers. ReadFrom seeks to the table's index offset for a version-specific header. It then
' visits each primary entry, seeking to the data offset plus its minor value and choosing the
' target field by its major tag. Each visited column also adds a formatted message. ToDictionary
' writes only the values that were actually read, plus those joined messages.
Imports System.IO

Friend NotInheritable Class MetadataRecord2
    Inherits RecordBase

    Private _flagOne As Boolean?
    Private _flagTwo As Boolean?
    Private _identifier As Guid?
    Private _sizeValue As Long?

    Public Function GetFlagOne() As Boolean?
        Return _flagOne
    End Function

    Public Function GetFlagTwo() As Boolean?
        Return _flagTwo
    End Function

    Public Function GetIdentifier() As Guid?
        Return _identifier
    End Function

    Public Function GetSizeValue() As Long?
        Return _sizeValue
    End Function

    Public Overrides Sub ReadFrom(reader As BinaryReader)
        Read(reader)
    End Sub

    Public Overrides Function ToDictionary() As Dictionary(Of Integer, Object)
        Dim result As Dictionary(Of Integer, Object)
        ' A skipped record yields Nothing rather than an empty dictionary.
        If ShouldSkip() Then
            result = Nothing
        Else
            Dim dict As New Dictionary(Of Integer, Object)
            If GetFlagOne().HasValue Then
                dict.Add(20, GetFlagOne())
            End If
            If GetFlagTwo().HasValue Then
                dict.Add(23, GetFlagTwo())
            End If
            ' The record kind is the only key added unconditionally, so it is present even when
            ' the header was not version 3.
            dict.Add(3, GetRecordKind())
            If GetPrimarySize().HasValue Then
                dict.Add(4, GetPrimarySize())
            End If
            ' Empty strings are left out just like Nothing.
            If Not String.IsNullOrEmpty(GetPrimaryText()) Then
                dict.Add(7, GetPrimaryText())
            End If
            If Not String.IsNullOrEmpty(GetSecondaryText()) Then
                dict.Add(9, GetSecondaryText())
            End If
            If GetIdentifier().HasValue Then
                dict.Add(21, GetIdentifier())
            End If
            If GetSecondarySize().HasValue Then
                dict.Add(12, GetSecondarySize())
            End If
            If Not String.IsNullOrEmpty(GetTextA()) Then
                dict.Add(13, GetTextA())
            End If
            If Not String.IsNullOrEmpty(GetTextB()) Then
                dict.Add(14, GetTextB())
            End If
            If Not String.IsNullOrEmpty(GetTextC()) Then
                dict.Add(17, GetTextC())
            End If
            If Not String.IsNullOrEmpty(GetTextD()) Then
                dict.Add(18, GetTextD())
            End If
            If GetSizeValue().HasValue Then
                dict.Add(22, GetSizeValue())
            End If
            If Not String.IsNullOrEmpty(GetTextE()) Then
                dict.Add(19, GetTextE())
            End If
            ' Key 24 holds the messages collected in ReadColumns, joined into one value.
            If _messages.Count > 0 Then
                dict.Add(24, BinaryValueReader.JoinStrings(_messages))
            End If
            result = dict
        End If
        Return result
    End Function

    Private Sub Read(reader As BinaryReader)
        ReadHeader(reader, _table.GetHeader().GetVersion())
        ReadColumns(reader, _table)
    End Sub

    Private Sub ReadHeader(reader As BinaryReader, version As Byte)
        reader.BaseStream.Seek(_table.GetIndexOffset(), SeekOrigin.Begin)
        ' Only version 3 has a header layout here; for any other version the flags stay Nothing
        ' and the record kind keeps its prior value, though the stream has already been moved.
        Select Case version
            Case 3
                ReadVersion3Header(reader)
        End Select
    End Sub

    Private Sub ReadVersion3Header(reader As BinaryReader)
        _flagOne = BinaryValueReader.ReadNullableBool(reader)
        _flagTwo = BinaryValueReader.ReadNullableBool(reader)
        _recordKind = reader.ReadInt32()
    End Sub

    Private Sub ReadColumns(reader As BinaryReader, table As ShellItemTable)
        For Each column As VersionInfo In _table.GetPrimaryEntries()
            ' Each column's value sits at the table's data offset plus the column's minor number.
            reader.BaseStream.Seek(_table.GetDataOffset() + column.GetMinor(), SeekOrigin.Begin)
            Dim entry As FileEntry = _columnMap.GetEntry(column.GetMajor())
            ' Major tags map to dictionary keys: 256 to 4, 257 to 7, 258 to 9, 259 to 21, 260 to
            ' 12, 261 to 13, 262 to 14, 263 to 17, 264 to 18, 265 to 22 and 266 to 19. Other tags
            ' only contribute a message, and a repeated tag overwrites the earlier value.
            Select Case column.GetMajor()
                Case 256
                    _primarySize = New Long?(reader.ReadInt64())
                Case 257
                    _primaryText = BinaryValueReader.ReadString(reader, column, entry)
                Case 258
                    _secondaryText = BinaryValueReader.ReadString(reader, column, entry)
                Case 259
                    _identifier = BinaryValueReader.ReadGuid(reader)
                Case 260
                    _secondarySize = New Long?(reader.ReadInt64())
                Case 261
                    _textA = BinaryValueReader.ReadString(reader, column, entry)
                Case 262
                    _textB = BinaryValueReader.ReadString(reader, column, entry)
                Case 263
                    _textC = BinaryValueReader.ReadString(reader, column, entry)
                Case 264
                    _textD = BinaryValueReader.ReadString(reader, column, entry)
                Case 265
                    _sizeValue = New Long?(reader.ReadInt64())
                Case 266
                    _textE = BinaryValueReader.ReadString(reader, column, entry)
            End Select
            ' Runs for every column, including tags not handled above.
            BinaryValueReader.AddFormattedMessage(_messages, column, entry)
        Next
    End Sub

End Class
