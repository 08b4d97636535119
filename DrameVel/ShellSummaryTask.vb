Imports System.IO

''' <summary>
''' Reads a table definition and picks a field layout by table kind. It checks each field into a
''' keyed dictionary and stores the serialized result.
''' </summary>
Friend NotInheritable Class ShellSummaryTask
    Inherits RecordValidatorBase

    Private _group As RecordGroup

    Public Sub New(ByVal br As BinaryReader, ByVal startdef As Long, ByVal offset As Long, ByVal tcf As DictionaryPersistence)
        MyBase.New()
        Me._offset2 = startdef
        Me._size = offset
        Me._reader2 = br
        Me._context = tcf
        Me._values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        Me._context.SetKind(Me.GetState())
        Me.BuildGroup()
        Me.ReadSummary()
    End Sub

    Private Sub BuildGroup()
        ' The three layouts are registered before ReadSection uses the group.
        Me._group = New RecordGroup(Me.ToString())
        Me._group.AddItem(New ModuleTableLayout2())
        Me._group.AddItem(New ColumnTypeMap())
        Me._group.AddItem(New ExtraTableSchema())
    End Sub

    Private Sub ReadSummary()
        ' The section is read starting one byte before the definition offset.
        Dim tdefx = Me._offset2 - 1L

        Dim td As New SectionReader2(Me._reader2, tdefx)
        td.ReadSection(Me._group)

        ' An invalid section is reported, the task is marked invalid, and nothing is stored.
        If Not td.GetIsValid() Then
            ErrorReporter2.CheckSection(td)
            Me._isValid = False
            Exit Sub
        End If

        If td.HasMoreData() Then
            Me.AppendFormattedMessage(td, Me._values)
        End If

        Dim parser As New TableParser(Me._reader2, td)

        parser.Parse()

        Dim metadata As New Dictionary(Of Integer, Object)()

        ' Kinds 1, 2 and 3 select a layout. Any other kind leaves the dictionary empty, and the
        ' count check below rejects it.
        Select Case td.GetSelectedColumn().GetTableKind()
            Case 1
                metadata = Me.ReadMetadataV1(parser)
            Case 2
                metadata = Me.ReadMetadataV11(parser)
            Case 3
                metadata = Me.ReadMetadataV2(parser)
        End Select

        ' A failed field check ends the loop. Example: a V1 read that stops at index 6 holds at
        ' most keys 3 to 8, six entries, so it is rejected.
        If metadata.Count < 11 Then
            Me._isValid = False
            Exit Sub
        End If

        If Me._values.Count > 0 Then
            ' The version readers pass only keys 3 to 18, so key 1 cannot collide here.
            metadata.Add(1, Me.JoinNames(Me._values))
        End If

        Dim po As Long = td.GetCheckpoint()
        ' A negative checkpoint means none was set, so the data is stored at the section start
        ' instead.
        If po < 0 Then
            po = td.GetStartOffset()
        End If

        Dim data() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(metadata)
        Me._context.StoreBytes(data, po)
    End Sub

    ''' <summary>
    ''' V1 maps 13 fields to keys 3 to 8 and 11 to 17, skipping keys 9 and 10. Index 0 stores the
    ''' header length, not the field value.
    ''' </summary>
    Private Function ReadMetadataV1(ByVal verxTdef As TableParser) As Dictionary(Of Integer, Object)
        Dim ht As New Dictionary(Of Integer, Object)
        For i As Integer = 0 To verxTdef.GetRecords().Count - 1
            Dim colr As FieldValue = verxTdef.GetRecords()(i)
            Select Case i
                Case 0
                    Me.AddLongFieldIfAboveMinimum(ht, 3, verxTdef.GetHeader().GetHeaderLength())

                Case 1
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982323427), 4, colr) Then Exit For

                Case 2
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982323447), 5, colr) Then Exit For

                Case 3
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280001), 6, colr) Then Exit For

                Case 4
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280019), 7, colr) Then Exit For

                Case 5
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279969), 8, colr) Then Exit For

                Case 6
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279999), 11, colr) Then Exit For

                Case 7
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279952), 12, colr) Then Exit For

                Case 8
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279956), 13, colr) Then Exit For

                Case 9
                    If Not Me.ValidateUriString(ht, StringResources2.GetString(-1982280163), 14, colr, True) Then Exit For

                Case 10
                    If Not Me.ValidateStringOrBlob(ht, StringResources2.GetString(-1982323422), 15, colr) Then Exit For

                Case 11
                    If Not Me.ValidateUriString(ht, StringResources2.GetString(-1982323375), 16, colr, False) Then Exit For

                Case 12
                    If Not Me.ValidateStringOrBlob(ht, StringResources2.GetString(-1982280177), 17, colr) Then Exit For

            End Select
        Next
        Return ht
    End Function

    ''' <summary>
    ''' V11 adds keys 9 and 10 and drops key 13, so it produces 14 keys in all.
    ''' </summary>
    Private Function ReadMetadataV11(
        ByVal verxTdef As TableParser) As Dictionary(Of Integer, Object)
        Dim ht As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To verxTdef.GetRecords().Count - 1
            Dim colr As FieldValue = verxTdef.GetRecords()(i)
            Select Case i
                Case 0
                    Me.AddLongFieldIfAboveMinimum(ht, 3, verxTdef.GetHeader().GetHeaderLength())

                Case 1
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982323427), 4, colr) Then Exit For

                Case 2
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982323447), 5, colr) Then Exit For

                Case 3
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280001), 6, colr) Then Exit For

                Case 4
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280019), 7, colr) Then Exit For

                Case 5
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279969), 8, colr) Then Exit For

                Case 6
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280142), 9, colr) Then Exit For

                Case 7
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280104), 10, colr) Then Exit For

                Case 8
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279999), 11, colr) Then Exit For

                Case 9
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279952), 12, colr) Then Exit For

                Case 10
                    If Not Me.ValidateUriString(ht, StringResources2.GetString(-1982280163), 14, colr, True) Then Exit For

                Case 11
                    If Not Me.ValidateStringOrBlob(ht, StringResources2.GetString(-1982323422), 15, colr) Then Exit For

                Case 12
                    If Not Me.ValidateUriString(ht, StringResources2.GetString(-1982323375), 16, colr, False) Then Exit For

                Case 13
                    If Not Me.ValidateStringOrBlob(ht, StringResources2.GetString(-1982280177), 17, colr) Then Exit For

            End Select
        Next
        Return ht
    End Function

    ''' <summary>
    ''' V2 has no keys 9, 10, 13 or 17. Index 8 is range-checked into key 18, and indexes 9 to 11
    ''' fill keys 14 to 16.
    ''' </summary>
    Private Function ReadMetadataV2(
        ByVal verxTdef As TableParser) As Dictionary(Of Integer, Object)
        Dim ht As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To verxTdef.GetRecords().Count - 1
            Dim colr As FieldValue = verxTdef.GetRecords()(i)
            Select Case i
                Case 0
                    Me.AddLongFieldIfAboveMinimum(ht, 3, verxTdef.GetHeader().GetHeaderLength())

                Case 1
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982323427), 4, colr) Then Exit For

                Case 2
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982323447), 5, colr) Then Exit For

                Case 3
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280001), 6, colr) Then Exit For

                Case 4
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982280019), 7, colr) Then Exit For

                Case 5
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279969), 8, colr) Then Exit For

                Case 6
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279999), 11, colr) Then Exit For

                Case 7
                    If Not Me.ValidateNonNegative(ht, StringResources2.GetString(-1982279952), 12, colr) Then Exit For

                Case 8
                    If Not Me.ValidateNumericRange(ht, StringResources2.GetString(-1982280177), 18, colr, True) Then Exit For

                Case 9
                    If Not Me.ValidateUriString(ht, StringResources2.GetString(-1982280163), 14, colr, True) Then Exit For

                Case 10
                    If Not Me.ValidateStringOrBlob(ht, StringResources2.GetString(-1982323422), 15, colr) Then Exit For

                Case 11
                    If Not Me.ValidateUriString(ht, StringResources2.GetString(-1982323375), 16, colr, False) Then Exit For

            End Select
        Next
        Return ht
    End Function

End Class
