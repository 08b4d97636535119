' Reads one metadata record from a binary stream and exposes it as an integer-keyed dictionary.
' ReadFrom seeks to the table's index offset and reads a versioned header (flags and _recordKind).
' It then walks the table's primary entries, seeking to each value and storing it in a field
' chosen by the entry's major number. ToDictionary emits only fields that were read or are
' non-empty, so ReadFrom must run first. Every entry, recognised or not, also appends a formatted
' line to _messages, which becomes key 24.
Option Strict On
Option Explicit On

Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class MetadataRecord
    Inherits RecordBase

    Public Overrides Sub ReadFrom(ByVal br As BinaryReader)
        Me.ReadSubBlocks(br)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' These nullable fields stay Nothing unless the matching header version or entry number
    ''' supplied them, and ToDictionary leaves out those without a value.
    ''' </summary>
    Private _relativeBlockId As Boolean?
    Private _previousObjectIsRootObject As Boolean?
    Private _previousObjectIdentifier As Guid?
    Private _previousObjectOffset As Long?

    Public Function GetFirstFlag() As Boolean?
        Return Me._relativeBlockId
    End Function

    Public Function GetSecondFlag() As Boolean?
        Return Me._previousObjectIsRootObject
    End Function

    Public Function GetGuidValue() As Guid?
        Return Me._previousObjectIdentifier
    End Function

    Public Function GetLengthValue() As Long?
        Return Me._previousObjectOffset
    End Function

#End Region

#Region " Serialization methods "

    Public Overrides Function ToDictionary() As System.Collections.Generic.Dictionary(Of Integer, Object)
        ' When ShouldSkip() is true the record yields Nothing instead of an empty dictionary, so callers
        ' must test for Nothing.
        If MyBase.ShouldSkip() Then Return Nothing

        Dim objs As New System.Collections.Generic.Dictionary(Of Integer, Object)

        If Me.GetFirstFlag.HasValue Then
            ' Keys 20 to 23 hold this class's own fields; the other numbered keys come from
            ' getters inherited from RecordBase.
            objs.Add(20, Me.GetFirstFlag)
        End If

        ' Key 3 is always written, even if GetRecordKind() returns Nothing.
        objs.Add(3, Me.GetRecordKind())

        If Me.GetSecondFlag.HasValue Then
            ' Key 23 can appear only after header type 3, the only header reader that sets
            ' _previousObjectIsRootObject.
            objs.Add(23, Me.GetSecondFlag)
        End If

        If Me.GetPrimarySize().HasValue Then
            objs.Add(4, Me.GetPrimarySize())
        End If

        ' Text fields are skipped when Nothing or empty, so an empty string read from the stream
        ' produces no key.
        If Not String.IsNullOrEmpty(Me.GetPrimaryText()) Then
            objs.Add(7, Me.GetPrimaryText())
        End If

        If Not String.IsNullOrEmpty(Me.GetSecondaryText()) Then
            objs.Add(9, Me.GetSecondaryText())
        End If

        If GetGuidValue.HasValue Then
            objs.Add(21, GetGuidValue)
        End If

        If Me.GetSecondarySize().HasValue Then
            objs.Add(12, Me.GetSecondarySize())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextA()) Then
            objs.Add(13, Me.GetTextA())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextB()) Then
            objs.Add(14, Me.GetTextB())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextC()) Then
            objs.Add(17, Me.GetTextC())
        End If

        If Not String.IsNullOrEmpty(Me.GetTextD()) Then
            objs.Add(18, Me.GetTextD())
        End If

        If GetLengthValue.HasValue Then
            objs.Add(22, GetLengthValue)
        End If

        If Not String.IsNullOrEmpty(Me.GetTextE()) Then
            objs.Add(19, Me.GetTextE())
        End If

        If Me._messages.Count > 0 Then
            objs.Add(24, BinaryValueReader.JoinStrings(Me._messages))
        End If

        Return objs
    End Function

#End Region

    Private Sub ReadSubBlocks(ByVal br As BinaryReader)
        ' The version byte from the table header selects the header layout. ReadValues needs no
        ' position from the header read, because it seeks separately for each entry.
        ReadDataBlockHeader(br, Me._table.GetHeader().GetVersion())
        ReadValues(br, _table)
    End Sub

    Private Sub ReadDataBlockHeader(ByVal br As BinaryReader, ByVal hdrt As Byte)
        br.BaseStream.Seek(Me._table.GetIndexOffset(), IO.SeekOrigin.Begin)

        ' Header types other than 2 and 3 read nothing, leaving the flags and _recordKind unset.
        Select Case hdrt
            Case 2
                ReadDataBlockHeader_ver2(br)
            Case 3
                ReadDataBlockHeader_ver3(br)
        End Select
    End Sub

    Private Sub ReadDataBlockHeader_ver2(ByVal br As BinaryReader)
        Me._relativeBlockId = BinaryValueReader.ReadNullableBool(br)

        Me._recordKind = br.ReadInt32()

    End Sub

    Private Sub ReadDataBlockHeader_ver3(ByVal br As BinaryReader)
        Me._relativeBlockId = BinaryValueReader.ReadNullableBool(br)

        Me._recordKind = br.ReadInt32()

        Me._previousObjectIsRootObject = BinaryValueReader.ReadNullableBool(br)
    End Sub

    Private Sub ReadValues(ByVal br As BinaryReader, ByVal table As ShellItemTable)
        For Each vb As VersionInfo In Me._table.GetPrimaryEntries()
            ' Each value sits at DataOffset plus the entry's minor number. For example, with a
            ' data offset of 1000 and an entry whose major is 260 and minor is 16, the reader goes
            ' to 1016, reads an Int64 into _secondarySize, and ToDictionary later emits it under
            ' key 12.
            br.BaseStream.Seek(Me._table.GetDataOffset() + vb.GetMinor(), IO.SeekOrigin.Begin)
            Dim entry As FileEntry = _columnMap.GetEntry(vb.GetMajor())
            Select Case vb.GetMajor()

                Case 256
                    ' Sizes and offsets are read as raw Int64, while text values go through
                    ' BinaryValueReader.ReadString with the entry and its column-map entry.
                    Me._primarySize = br.ReadInt64()

                Case 257
                    Me._primaryText = BinaryValueReader.ReadString(br, vb, entry)

                Case 258
                    Me._secondaryText = BinaryValueReader.ReadString(br, vb, entry)

                Case 259
                    Me._previousObjectIdentifier = BinaryValueReader.ReadGuid(br)

                Case 260
                    Me._secondarySize = br.ReadInt64()

                Case 261
                    Me._textA = BinaryValueReader.ReadString(br, vb, entry)

                Case 262
                    Me._textB = BinaryValueReader.ReadString(br, vb, entry)

                Case 263
                    Me._textC = BinaryValueReader.ReadString(br, vb, entry)

                Case 264
                    Me._textD = BinaryValueReader.ReadString(br, vb, entry)

                Case 265
                    Me._previousObjectOffset = br.ReadInt64

                Case 266
                    Me._textE = BinaryValueReader.ReadString(br, vb, entry)

                Case Else
                    ' Unknown numbers store nothing but still reach the message step below.
                    Exit Select
            End Select

            BinaryValueReader.AddFormattedMessage(_messages, vb, entry)
        Next
    End Sub

End Class
