Imports System.IO

Friend NotInheritable Class TaggedRecord
    Inherits BinaryRecordBase2

    Private _allowPredefReplace As Boolean?
    Private _allowCheckout As Boolean?
    Private _allowCreateVersionBlueprint As Boolean?
    Private _allowDoUnlock As Boolean?
    Private _allowToArchive As Boolean?
    Private _allowEdit As Boolean?
    Private _allowDelete As Boolean?
    Private _fnplateHash As Long?
    Private _fileNameFormat As String = String.Empty


    Public Sub New(table As ShellItemTable, records As RecordTable)
        MyBase.New(table, records)
    End Sub


    Public Function GetFirstFlag() As Boolean?
        Return _allowPredefReplace
    End Function

    Public Function GetSecondFlag() As Boolean?
        Return _allowCheckout
    End Function

    Public Function GetThirdFlag() As Boolean?
        Return _allowCreateVersionBlueprint
    End Function

    Public Function GetFourthFlag() As Boolean?
        Return _allowDoUnlock
    End Function

    Public Function GetFifthFlag() As Boolean?
        Return _allowToArchive
    End Function

    Public Function GetSixthFlag() As Boolean?
        Return _allowEdit
    End Function

    Public Function GetSeventhFlag() As Boolean?
        Return _allowDelete
    End Function

    Public Function GetSize() As Long?
        Return _fnplateHash
    End Function

    Public Function GetLabel() As String
        Return _fileNameFormat
    End Function

    Public Overrides Sub ReadFrom(reader As BinaryReader)
        _ReadFromStream(reader)
    End Sub

    Public Overrides Function GetFieldMap() As Dictionary(Of Integer, Object)
        If GetIsReady() Then
            Return Nothing
        End If

        Dim asDict As New Dictionary(Of Integer, Object)

        If Me.GetFlagA().HasValue Then
            asDict.Add(1, Me.GetFlagA())
        End If

        If Me.GetFlagB().HasValue Then
            asDict.Add(2, Me.GetFlagB())
        End If

        If Me.GetFirstFlag().HasValue Then
            asDict.Add(6, Me.GetFirstFlag())
        End If
        If Me.GetFlagC().HasValue Then
            asDict.Add(3, Me.GetFlagC())
        End If

        If Me.GetIntValue().HasValue Then
            asDict.Add(4, Me.GetIntValue())
        End If

        If Me.GetSecondFlag().HasValue Then
            asDict.Add(5, Me.GetSecondFlag())
        End If

        If Me.GetThirdFlag().HasValue Then
            asDict.Add(16, Me.GetThirdFlag())
        End If

        If Me.GetFourthFlag().HasValue Then
            asDict.Add(17, Me.GetFourthFlag())
        End If

        If Me.GetFifthFlag().HasValue Then
            asDict.Add(18, Me.GetFifthFlag())
        End If

        If Me.GetSixthFlag().HasValue Then
            asDict.Add(19, Me.GetSixthFlag())
        End If

        If Me.GetSeventhFlag().HasValue Then
            asDict.Add(20, Me.GetSeventhFlag())
        End If

        If Me.GetSize().HasValue Then
            asDict.Add(15, Me.GetSize())
        End If

        If Me.GetLongValueA().HasValue Then
            asDict.Add(7, Me.GetLongValueA())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextA()) Then
            asDict.Add(8, Me.GetTextA())
        End If

        If Me.GetUIntValue().HasValue Then
            asDict.Add(9, Me.GetUIntValue())
        End If

        If Me.GetGuidA().HasValue Then
            asDict.Add(10, Me.GetGuidA())
        End If

        If Me.GetLongValueB().HasValue Then
            asDict.Add(11, Me.GetLongValueB())
        End If

        If Me.GetGuidB().HasValue Then
            asDict.Add(12, Me.GetGuidB())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextB()) Then
            asDict.Add(13, Me.GetTextB())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextC()) Then
            asDict.Add(14, Me.GetTextC())
        End If

        If Not String.IsNullOrEmpty(Me.GetLabel()) Then
            asDict.Add(21, Me.GetLabel())
        End If

        Return asDict
    End Function

    Private Sub _ReadFromStream(reader As BinaryReader)
        Call ReadByVersion(reader, _context.GetHeader().GetVersion())

        Call _ReadFromStreamProcessVersion(reader, _context)
    End Sub


    Private Sub ReadByVersion(reader As BinaryReader, dataTypeCode As Byte)
        reader.BaseStream.Seek(_context.GetIndexOffset(), SeekOrigin.Begin)
        Select Case dataTypeCode
            Case 5
                _ReadFrom5(reader)
            Case 6
                _ReadFrom6(reader)
            Case 10
                _ReadFrom10(reader)
            Case 11
                _ReadFrom11(reader)
            Case 7, 8, 9
        End Select
    End Sub

    Private Sub _ReadFrom5(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _allowPredefReplace = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = New Integer?(reader.ReadInt32)
    End Sub

    Private Sub _ReadFrom6(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _allowPredefReplace = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = New Integer?(reader.ReadInt32)
        _allowCheckout = BinaryValueReader.ReadNullableBool(reader)
    End Sub

    Private Sub _ReadFrom10(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _allowPredefReplace = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = New Integer?(reader.ReadInt32)
        _allowCheckout = BinaryValueReader.ReadNullableBool(reader)
        _allowCreateVersionBlueprint = BinaryValueReader.ReadNullableBool(reader)
        _allowDoUnlock = BinaryValueReader.ReadNullableBool(reader)
        _allowToArchive = BinaryValueReader.ReadNullableBool(reader)
        _allowEdit = BinaryValueReader.ReadNullableBool(reader)
    End Sub

    Private Sub _ReadFrom11(reader As BinaryReader)
        _flagA = BinaryValueReader.ReadNullableBool(reader)
        _flagB = BinaryValueReader.ReadNullableBool(reader)
        _allowPredefReplace = BinaryValueReader.ReadNullableBool(reader)
        _flagC = BinaryValueReader.ReadNullableBool(reader)
        _intValue = New Integer?(reader.ReadInt32)
        _allowCheckout = BinaryValueReader.ReadNullableBool(reader)
        _allowCreateVersionBlueprint = BinaryValueReader.ReadNullableBool(reader)
        _allowDoUnlock = BinaryValueReader.ReadNullableBool(reader)
        _allowToArchive = BinaryValueReader.ReadNullableBool(reader)
        _allowEdit = BinaryValueReader.ReadNullableBool(reader)
        _allowDelete = BinaryValueReader.ReadNullableBool(reader)
    End Sub

    Private Sub _ReadFromStreamProcessVersion(reader As BinaryReader, vo As ShellItemTable)
        For Each d As VersionInfo In vo.GetPrimaryEntries()
            Dim VersionedObjectPropertyStartPos As Long = _context.GetDataOffset() + d.GetMinor()
            reader.BaseStream.Seek(VersionedObjectPropertyStartPos, SeekOrigin.Begin)

            Dim entry As FileEntry = _writerContext.GetEntry(d.GetMajor())

            Select Case d.GetMajor()
                Case 256
                    _fnplateHash = New Long?(reader.ReadInt64())
                Case 257
                    _longValueA = New Long?(reader.ReadInt64())
                Case 258
                    _textA = BinaryValueReader.ReadString(reader, d, entry)
                Case 259
                    _uintValue = New UInteger?(reader.ReadUInt32())
                Case 260
                    _guidA = BinaryValueReader.ReadGuid(reader)
                Case 261
                    _longValueB = New Long?(reader.ReadInt64())
                Case 262
                    _guidB = BinaryValueReader.ReadGuid(reader)
                Case 263
                    _textB = BinaryValueReader.ReadString(reader, d, entry)
                Case 264
                    _textC = BinaryValueReader.ReadString(reader, d, entry)
                Case 265
                    _fileNameFormat = BinaryValueReader.ReadString(reader, d, entry)
            End Select

            BinaryValueReader.AddFormattedMessage(_names, d, entry)
        Next

    End Sub

End Class
