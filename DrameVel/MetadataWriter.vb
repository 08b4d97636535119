' Parses one section read through a BinaryReader and stores its fields as a serialized dictionary.
' Parse first records the state on the shared DictionaryPersistence. It then builds a record group
' holding a BlobTableSchema4 and reads the section through SectionReader2 and TableParser. Up to
' ten records are mapped to numbered keys, and the bytes are stored at a checkpoint or start
' offset. The reader, offsets and container are set by the constructor, so Parse relies on them.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.IO

Friend NotInheritable Class MetadataWriter : Inherits RecordValidatorBase

    Private _dfs As RecordGroup

#Region "Constructors"
    ''' <summary>
    ''' The end offset goes into _size, but ReadContent uses only the start offset.
    ''' </summary>
    Public Sub New(br As BinaryReader, contentStartOffset As Long, endoSectionOffset As Long, container As DictionaryPersistence)
        _offset2 = contentStartOffset
        _size = endoSectionOffset

        _reader2 = br
        _context = container

        _values = New List(Of String)()
    End Sub
#End Region

#Region "Deserialize"

    Public Overrides Sub Parse()
        ' The state is set on the container before anything is stored for this section.
        _context.SetKind(GetState())

        CreateRecordGroup()
        ReadContent()
    End Sub

    Private Sub CreateRecordGroup()
        _dfs = New RecordGroup(ToString())
        _dfs.AddItem(New BlobTableSchema4())
    End Sub

    Private Sub ReadContent()
        ' The section reader gets one less than the start offset; a start of 100 passes 99.
        Dim contentLength As Long = _offset2 - 1
        Dim link = New SectionReader2(_reader2, contentLength)
        link.ReadSection(_dfs)

        ' On an invalid section nothing is stored: the error is reported, the parser is marked
        ' invalid and the method returns.
        If Not link.GetIsValid() Then
            ErrorReporter2.CheckSection(link)
            _isValid = False
            Return
        End If

        ' Leftover data adds a message to _values, which is joined later under key 1.
        If link.HasMoreData() Then
            AppendFormattedMessage(link, _values)
        End If

        Dim ody = New TableParser(_reader2, link)

        ody.Parse()

        Dim d As New Dictionary(Of Integer, Object)

        ' Only table kind 1 has its records read; any other kind leaves d empty apart from key 1.
        Select Case link.GetSelectedColumn().GetTableKind()
            Case 1
                d = ReadConditions(ody)
        End Select

        If _values.Count > 0 Then
            ' Key 1 is free here because ReadConditions uses only keys 2 to 12.
            d.Add(1, JoinNames(_values))
        End If

        Dim contentLen As Long = link.GetCheckpoint()
        ' A negative checkpoint falls back to the section start offset as the storage position.
        If contentLen < 0 Then
            contentLen = link.GetStartOffset()
        End If

        Dim bytes() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(d)
        _context.StoreBytes(bytes, contentLen)
    End Sub

    Private Function ReadConditions(container As TableParser) As Dictionary(Of Integer, Object)
        Dim d As New Dictionary(Of Integer, Object)

        ' Key 2 holds the header length, added only as AddLongFieldIfAboveMinimum allows.
        AddLongFieldIfAboveMinimum(d, 2, container.GetHeader().GetHeaderLength())

        ' Record index picks the validator and key, so records 0 to 9 map to keys 3 to 12. The
        ' first failing validator ends the loop, leaving later keys absent, and records from index
        ' 10 on are ignored.
        For ii As Integer = 0 To container.GetRecords().Count - 1
            Dim pxd = container.GetRecords()(ii)
            Select Case ii
                Case 0
                    If Not ValidateGuid(d, StringResources2.GetString(-1982253034), 3, pxd, False) Then Exit For
                Case 1
                    If Not ValidateStringOrBlob(d, StringResources2.GetString(-1982252874), 4, pxd) Then Exit For
                Case 2
                    If Not ValidateGuid(d, StringResources2.GetString(-1982252924), 5, pxd, False) Then Exit For
                Case 3
                    If Not ValidateStringOrBlob(d, StringResources2.GetString(-1982302657), 6, pxd) Then Exit For
                Case 4
                    If Not ValidateStringOrBlob(d, StringResources2.GetString(-1982324142), 7, pxd) Then Exit For
                Case 5
                    If Not ValidateUriString(d, StringResources2.GetString(-1982320734), 8, pxd, False) Then Exit For
                Case 6
                    If Not ValidateBooleanFlag(d, StringResources2.GetString(-1982253049), 9, pxd) Then Exit For
                Case 7
                    If Not ValidateBooleanFlag(d, StringResources2.GetString(-1982253009), 10, pxd) Then Exit For
                Case 8
                    If Not ValidateNonNegative(d, StringResources2.GetString(-1982252961), 11, pxd) Then Exit For
                Case 9
                    If Not ValidateGuid(d, StringResources2.GetString(-1982252937), 12, pxd, True) Then Exit For
                Case Else
                    ' Unhandled index.
            End Select
        Next

        Return d
    End Function

#End Region
End Class
