' Reads one table block from a binary reader, turns its header rows into an integer-keyed
' dictionary, and stores that dictionary, serialized, in the persistence context. Parse first
' records the current state on the context and builds a group of three schema builders. It then
' reads the block: it finds the last section offset, reads and checks the section against the
' group, parses its table, and picks one of three per-kind readers by the selected column's table
' kind. The result must contain that column's sort key; otherwise an error is reported, the reader
' is marked invalid and nothing is stored.
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class BinaryTableReader : Inherits RecordValidatorBase

   ''' <summary>
   ''' Schema builders the section header is read against; CreateRecordGroup rebuilds the group on
   ''' each Parse call.
   ''' </summary>
   Private _recordGroup As RecordGroup

   ''' <summary>
   ''' Keeps the block start and length, the shared reader and the target context. _values starts
   ''' empty and gathers the extra section text that later becomes dictionary key 1.
   ''' </summary>
   Public Sub New(ByVal binaryReader As IO.BinaryReader, ByVal startIndex As Long, ByVal blockLength As Long, ByVal sb As DictionaryPersistence)
      _offset2 = startIndex
      _size = blockLength
      _reader2 = binaryReader
      _context = sb
      _values = New List(Of String)
   End Sub

#Region " Blocks "

   Public Overrides Sub Parse()
      ' The state goes to the context before any reading, so it is recorded even when the block
      ' later proves invalid.
      _context.SetKind(GetState())

      ' Order matters: ReadTableData reads the section against _recordGroup, so the group must
      ' exist first.
      Call Me.CreateRecordGroup()
      Call Me.ReadTableData()

   End Sub

#End Region

#Region " Create code and data "

   Private Sub CreateRecordGroup()
      ' The group is named after this reader's ToString value and holds the three builders in this
      ' fixed order.
      Me._recordGroup = New RecordGroup(ToString)
      Me._recordGroup.AddItem(New DefaultSchemaBuilder)
      Me._recordGroup.AddItem(New TypeDefTableLayout)
      Me._recordGroup.AddItem(New SystemTableSchema)
   End Sub

   Private Sub ReadTableData()

      ' The scanner works over the same reader that the section and table parsers use later,
      ' starting at the block offset.
      Dim scanner As New OffsetScanner(_reader2, _offset2, 14)
      Dim tableMetaHeader As SectionReader2
      Dim binaryStream As TableParser
      Dim metaStart As Long

      ' The last offset the scanner finds is used as the section start, so earlier matches in the
      ' block are skipped.
      Dim tdNodeIndex As Long = scanner.FindLastOffset(3)
      tableMetaHeader = New SectionReader2(_reader2, tdNodeIndex)

      ' The section is read against the three schemas. If it is invalid, the failure is reported
      ' and the method leaves with _isValid False and no bytes stored.
      tableMetaHeader.ReadSection(Me._recordGroup)
      If Not tableMetaHeader.GetIsValid Then
         ErrorReporter2.CheckSection(tableMetaHeader)
         _isValid = False : Exit Sub
      End If
      ' Any further data in the section is formatted into _values, which becomes key 1 after the
      ' per-kind values are read.
      If tableMetaHeader.HasMoreData Then
         AppendFormattedMessage(tableMetaHeader, _values)
      End If
      ' The table parser reads its rows from the position the validated section describes.
      binaryStream = New TableParser(_reader2, tableMetaHeader)
      binaryStream.Parse()

      ' The dictionary starts empty, so a table kind other than 1, 2 or 3 reaches the key check
      ' without entries and fails it. For example, kind 4 leaves the dictionary empty, ContainsKey
      ' returns False and a missing key is reported.
      Dim dataTypeValue As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
      Select Case tableMetaHeader.GetSelectedColumn().GetTableKind()
         Case 1 : dataTypeValue = Me.ReadFirstKindValues(binaryStream)
         Case 2 : dataTypeValue = Me.ReadSecondKindValues(binaryStream)
         Case 3 : dataTypeValue = Me.ReadThirdKindValues(binaryStream)
      End Select
      ' A per-kind reader returns Nothing when its header validator rejects the table. Both that
      ' case and an absent sort key are reported as a missing key, and the value passed to the
      ' report may be Nothing.
      If dataTypeValue Is Nothing OrElse Not dataTypeValue.ContainsKey(tableMetaHeader.GetSelectedColumn().GetSortKey()) Then
         ErrorReporter2.ReportError(Of MissingKeyError3)(dataTypeValue, tableMetaHeader.GetSelectedColumn().GetSortKey())
         _isValid = False : Exit Sub
      End If
      ' Key 1 is added only when extra text was collected. Add would throw if the key were already
      ' present, but no per-kind reader writes key 1.
      If _values.Count > 0 Then
         dataTypeValue.Add(1, Me.JoinNames(_values))
      End If

      ' The bytes go to the section's checkpoint. A negative checkpoint, such as -1, falls back to
      ' the section's start offset.
      metaStart = tableMetaHeader.GetCheckpoint
      If metaStart < 0L Then metaStart = tableMetaHeader.GetStartOffset
      Dim bytes() As Byte = DictionarySerializer.Serialize(dataTypeValue)
      _context.StoreBytes(bytes, metaStart)
   End Sub

   ''' <summary>
   ''' Maps header rows to keys by row position. Row 0 gives key 2 from the header length, rows 1 to
   ''' 6 give keys 3 to 8, and row 8 gives key 10. Row 7 and any row past 8 are ignored.
   ''' </summary>
   Private Function ReadFirstKindValues(ByVal bws As TableParser) As Dictionary(Of Integer, Object)
      Dim rowReader As New HeaderValidator(bws)
      ' A rejected header yields Nothing, which ReadTableData reports as a missing sort key.
      If Not rowReader.IsValid Then Return Nothing
      Dim dateTimeValue As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)

      ' Fill dataTypeValue dictionary for each header row
      For i As Integer = 0 To bws.GetRecords().Count - 1

         Dim trp As FieldValue = bws.GetRecords().Item(i)
         ' A validator returning False ends the loop through Exit For, so later rows add nothing
         ' and the sort key check in ReadTableData may then fail.
         Select Case i
            Case 0 ' => IndexFirstParentText_EL_3_1 = 2
               ' Row 0's own value is not read; key 2 comes from the table header length, added
               ' only if AddLongFieldIfAboveMinimum accepts it.
               AddLongFieldIfAboveMinimum(dateTimeValue, 2, bws.GetHeader().GetHeaderLength())
            Case 1 ' => Code_DH_2_3 = 3
               If Not ValidateUriString(dateTimeValue, StringResources2.GetString(-1982320734), 3, trp, False) Then Exit For
            Case 2 ' => String_ED_14 = 4
               If Not ValidateStringOrBlob(dateTimeValue, StringResources2.GetString(-1982324142), 4, trp) Then Exit For
            Case 3 ' => LanguageNode_EL_4_17 = 5
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321768), 5, trp) Then Exit For
            Case 4 ' => LanguageNode_Key_EL_3_15 = 6
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321782), 6, trp) Then Exit For
            Case 5 ' => Context_EL_4_18 = 7
               If Not ValidateTimestampField(dateTimeValue, StringResources2.GetString(-1982321732), 7, trp) Then Exit For
            Case 6 ' => String_Ambiguity_EL_2_9 = 8
               If Not ValidateBooleanFlag(dateTimeValue, StringResources2.GetString(-1982321758), 8, trp) Then Exit For
            ' Row 7 has no case here, so key 9 is never written for this kind.
            Case 8
               If Not ValidateBooleanFlag(dateTimeValue, StringResources2.GetString(-1982321711), 10, trp) Then Exit For
         End Select
      Next
      Return dateTimeValue
   End Function

   ''' <summary>
   ''' Rows 0 to 6 map exactly as in the first kind. Rows 7 to 12 give keys 13 to 18 through the
   ''' non-negative check, and rows 13 and 14 give keys 20 and 21 as string or blob values.
   ''' </summary>
   Private Function ReadSecondKindValues(ByVal bws As TableParser) As Dictionary(Of Integer, Object)
      Dim rowReader As New HeaderValidator(bws)
      If Not rowReader.IsValid Then Return Nothing
      Dim dateTimeValue As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)

      ' Fill dataTypeValue dictionary for each header row
      For i As Integer = 0 To bws.GetRecords().Count - 1

         Dim trp As FieldValue = bws.GetRecords().Item(i)
         Select Case i
            Case 0 ' => IndexFirstParentText_EL_3_1 = 2
               AddLongFieldIfAboveMinimum(dateTimeValue, 2, bws.GetHeader().GetHeaderLength())
            Case 1 ' => Code_DH_2_3 = 3
               If Not ValidateUriString(dateTimeValue, StringResources2.GetString(-1982320734), 3, trp, False) Then Exit For
            Case 2 ' => String_ED_14 = 4
               If Not ValidateStringOrBlob(dateTimeValue, StringResources2.GetString(-1982324142), 4, trp) Then Exit For
            Case 3 ' => LanguageNode_EL_4_17 = 5
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321768), 5, trp) Then Exit For
            Case 4 ' => LanguageNode_Key_EL_3_15 = 6
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321782), 6, trp) Then Exit For
            Case 5 ' => Context_EL_4_18 = 7
               If Not ValidateTimestampField(dateTimeValue, StringResources2.GetString(-1982321732), 7, trp) Then Exit For
            Case 6 ' => String_Ambiguity_EL_2_9 = 8
               If Not ValidateBooleanFlag(dateTimeValue, StringResources2.GetString(-1982321758), 8, trp) Then Exit For
            Case 7 ' => Source_EL_2_33 = 13
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321667), 13, trp) Then Exit For
            Case 8 ' => Page_EL_2_38 = 14
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321695), 14, trp) Then Exit For
            Case 9 ' => Example_EL_4_32 = 15
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321902), 15, trp) Then Exit For
            Case 10 ' => Translation_EL_4_33 = 16
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321918), 16, trp) Then Exit For
            Case 11 ' => Translation_Type_EL_4_34 = 17
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321865), 17, trp) Then Exit For
            Case 12 ' => Translation_Level_EL_4_38 = 18
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321829), 18, trp) Then Exit For
            Case 13 ' => Translation_TRNL_2_65 = 20
               If Not ValidateStringOrBlob(dateTimeValue, StringResources2.GetString(-1982321851), 20, trp) Then Exit For
            Case 14 ' => Translation_Notes_EL_4_34 = 21
               If Not ValidateStringOrBlob(dateTimeValue, StringResources2.GetString(-1982321815), 21, trp) Then Exit For
         End Select
      Next
      Return dateTimeValue
   End Function

   ''' <summary>
   ''' Shares rows 0 to 6 with the other kinds and maps row 7 to key 19 as a string or blob; rows
   ''' after 7 are ignored.
   ''' </summary>
   Private Function ReadThirdKindValues(ByVal bws As TableParser) As Dictionary(Of Integer, Object)
      Dim rowReader As New HeaderValidator(bws)
      If Not rowReader.IsValid Then Return Nothing
      Dim dateTimeValue As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)

      ' Fill dataTypeValue dictionary for each header row
      For i As Integer = 0 To bws.GetRecords().Count - 1

         Dim trp As FieldValue = bws.GetRecords().Item(i)
         Select Case i
            Case 0 ' => IndexFirstParentText_EL_3_1 = 2
               AddLongFieldIfAboveMinimum(dateTimeValue, 2, bws.GetHeader().GetHeaderLength())
            Case 1 ' => Code_DH_2_3 = 3
               If Not ValidateUriString(dateTimeValue, StringResources2.GetString(-1982320734), 3, trp, False) Then Exit For
            Case 2 ' => String_ED_14 = 4
               If Not ValidateStringOrBlob(dateTimeValue, StringResources2.GetString(-1982324142), 4, trp) Then Exit For
            Case 3 ' => LanguageNode_EL_4_17 = 5
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321768), 5, trp) Then Exit For
            Case 4 ' => LanguageNode_Key_EL_3_15 = 6
               If Not ValidateNonNegative(dateTimeValue, StringResources2.GetString(-1982321782), 6, trp) Then Exit For
            Case 5 ' => Context_EL_4_18 = 7
               If Not ValidateTimestampField(dateTimeValue, StringResources2.GetString(-1982321732), 7, trp) Then Exit For
            Case 6 ' => String_Ambiguity_EL_2_9 = 8
               If Not ValidateBooleanFlag(dateTimeValue, StringResources2.GetString(-1982321758), 8, trp) Then Exit For
            Case 7 ' => LanguageNode_GID_ViewFrames_EL_2_31 = 19
               If Not ValidateStringOrBlob(dateTimeValue, StringResources2.GetString(-1982322535), 19, trp) Then Exit For
         End Select
      Next
      Return dateTimeValue
   End Function

#End Region

End Class
