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
        ' When cml() is true the record yields Nothing instead of an empty dictionary, so callers
        ' must test for Nothing.
        If MyBase.cml() Then Return Nothing

        ' Optional fields are added only when they have a value or non-empty text. An absent key
        ' therefore means the field was missing, not zero.
        Dim objs As New System.Collections.Generic.Dictionary(Of Integer, Object)

        If Me.GetFirstFlag.HasValue Then
            objs.Add(20, Me.GetFirstFlag)
        End If

        ' Key 3 is always written, even if cmb() returns Nothing.
        objs.Add(3, Me.cmb())

        If Me.GetSecondFlag.HasValue Then
            objs.Add(23, Me.GetSecondFlag)
        End If

        If Me.cmc().HasValue Then
            objs.Add(4, Me.cmc())
        End If

        If Not String.IsNullOrEmpty(Me.cmd()) Then
            objs.Add(7, Me.cmd())
        End If

        If Not String.IsNullOrEmpty(Me.cme()) Then
            objs.Add(9, Me.cme())
        End If

        If GetGuidValue.HasValue Then
            objs.Add(21, GetGuidValue)
        End If

        If Me.cmf().HasValue Then
            objs.Add(12, Me.cmf())
        End If

        If Not String.IsNullOrEmpty(Me.cmg()) Then
            objs.Add(13, Me.cmg())
        End If

        If Not String.IsNullOrEmpty(Me.cmh()) Then
            objs.Add(14, Me.cmh())
        End If

        If Not String.IsNullOrEmpty(Me.cmi()) Then
            objs.Add(17, Me.cmi())
        End If

        If Not String.IsNullOrEmpty(Me.cmj()) Then
            objs.Add(18, Me.cmj())
        End If

        If GetLengthValue.HasValue Then
            objs.Add(22, GetLengthValue)
        End If

        If Not String.IsNullOrEmpty(Me.cmk()) Then
            objs.Add(19, Me.cmk())
        End If

        ' The collected per-entry messages are joined into one value under key 24, and only when
        ' at least one exists.
        If Me.clp.Count > 0 Then
            objs.Add(24, BinaryValueReader.JoinStrings(Me.clp))
        End If

        Return objs
    End Function

#End Region

    Private Sub ReadSubBlocks(ByVal br As BinaryReader)
        ReadDataBlockHeader(br, Me.cln.GetHeader().dru())
        ReadValues(br, cln)
    End Sub

    Private Sub ReadDataBlockHeader(ByVal br As BinaryReader, ByVal hdrt As Byte)
        ' The header is read from the index offset whatever the reader's current position.
        br.BaseStream.Seek(Me.cln.GetIndexOffset(), IO.SeekOrigin.Begin)

        ' Header types other than 2 and 3 read nothing, leaving the flags and clq unset.
        Select Case hdrt
            Case 2
                ReadDataBlockHeader_ver2(br)
            Case 3
                ReadDataBlockHeader_ver3(br)
        End Select
    End Sub

    Private Sub ReadDataBlockHeader_ver2(ByVal br As BinaryReader)
        Me._relativeBlockId = BinaryValueReader.ReadNullableBool(br)

        Me.clq = br.ReadInt32()

    End Sub

    ''' <summary>
    ''' Version 3 has the same layout as version 2 plus one trailing nullable bool. The read order
    ''' must match the on-disk order.
    ''' </summary>
    Private Sub ReadDataBlockHeader_ver3(ByVal br As BinaryReader)
        Me._relativeBlockId = BinaryValueReader.ReadNullableBool(br)

        Me.clq = br.ReadInt32()

        Me._previousObjectIsRootObject = BinaryValueReader.ReadNullableBool(br)
    End Sub

    Private Sub ReadValues(ByVal br As BinaryReader, ByVal table As ShellItemTable)
        For Each vb As VersionInfo In Me.cln.GetPrimaryEntries()
            ' Each entry seeks to data offset plus its own relative position. Values are therefore
            ' read independently of one another, and earlier reads can never shift later ones.
            br.BaseStream.Seek(Me.cln.GetDataOffset() + vb.GetMinor(), IO.SeekOrigin.Begin)
            ' The entry is looked up before the Select, so unrecognised majors still reach
            ' AddFormattedMessage below.
            Dim entry As FileEntry = clo.ggv(vb.GetMajor())
            Select Case vb.GetMajor()

                Case 256
                    Me.clr = br.ReadInt64()

                Case 257
                    Me.cls = BinaryValueReader.ReadString(br, vb, entry)

                Case 258
                    Me.clt = BinaryValueReader.ReadString(br, vb, entry)

                Case 259
                    Me._previousObjectIdentifier = BinaryValueReader.ReadGuid(br)

                Case 260
                    Me.clu = br.ReadInt64()

                Case 261
                    Me.clv = BinaryValueReader.ReadString(br, vb, entry)

                Case 262
                    Me.clw = BinaryValueReader.ReadString(br, vb, entry)

                Case 263
                    Me.clx = BinaryValueReader.ReadString(br, vb, entry)

                Case 264
                    Me.cly = BinaryValueReader.ReadString(br, vb, entry)

                Case 265
                    Me._previousObjectOffset = br.ReadInt64

                Case 266
                    Me.clz = BinaryValueReader.ReadString(br, vb, entry)

                Case Else
                    Exit Select
            End Select

            ' A message is added for every entry, including majors the Select ignores.
            BinaryValueReader.AddFormattedMessage(clp, vb, entry)
        Next
    End Sub

End Class
