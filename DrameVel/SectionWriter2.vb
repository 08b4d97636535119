''' <summary>
''' Finds a header record near a given file offset, checks it, and writes a serialized dictionary of
''' its fields back through the shared persistence context. Parse first sets the context's kind,
''' then builds a one-schema record group, then reads the header. ReadHeaderRecord locates the
''' record, reads and checks the section, and parses its table. When the selected column's table
''' kind is 1, it collects fields by position through ReadHeaderFields.
''' </summary>
Friend NotInheritable Class SectionWriter2
   Inherits RecordValidatorBase


   ''' <summary>
   ''' Built by BuildHeaderDictionary before ReadHeaderRecord passes it to the section reader, so
   ''' Parse must keep that call order.
   ''' </summary>
   Private headerDict As RecordGroup


   Public Sub New(ByVal input As System.IO.BinaryReader, ByVal startOfFile As Long, ByVal lenght As Long, ByVal context As DictionaryPersistence)
      Me._offset2 = startOfFile
      Me._size = lenght
      Me._reader2 = input
      Me._context = context
      ' Collects formatted messages when the header has more data; a non-empty list becomes
      ' dictionary key 1.
      Me._values = New List(Of String)
   End Sub


   Public Overrides Sub Parse()
      _context.SetKind(GetState())
      BuildHeaderDictionary()
      ReadHeaderRecord()
   End Sub


   Private Sub BuildHeaderDictionary()
      Me.headerDict = New RecordGroup(Me.ToString())
      Me.headerDict.AddItem(New RecordSchema())
   End Sub


   Private Sub ReadHeaderRecord()
      Dim recSec As New OffsetScanner(Me._reader2, Me._offset2, 16)

      ' The header address is the last offset the scanner finds, not the first.
      Dim recAddress As Long = recSec.FindLastOffset(8)


      Dim header As New SectionReader2(Me._reader2, recAddress)

      ' assign header dictionary
      header.ReadSection(Me.headerDict)

      ' check if record is valid
      If Not header.GetIsValid() Then
         ' On an invalid header the error is reported, the validator is marked invalid and nothing
         ' is stored.
         ErrorReporter2.CheckSection(header)
         Me._isValid = False
         Return
      End If

      If header.HasMoreData() Then AppendFormattedMessage(header, Me._values)
      Dim next_rec As New TableParser(Me._reader2, header)
      next_rec.Parse()
      Dim recHeader As New Dictionary(Of Integer, Object)
      ' Only table kind 1 fills the positional fields; any other kind leaves the dictionary empty
      ' apart from key 1.
      Dim fieldCount As Integer = header.GetSelectedColumn().GetTableKind()
      If fieldCount = 1 Then
         recHeader = ReadHeaderFields(next_rec)
      End If
      ' Add would throw on a duplicate key, but ReadHeaderFields only uses keys 2 and up.
      If _values.Count > 0 Then recHeader.Add(1, JoinNames(_values))
      Dim next_recDataLocation As Long = header.GetCheckpoint()


      ' A negative checkpoint falls back to the header's start offset as the place to store the
      ' bytes.
      If next_recDataLocation < 0 Then next_recDataLocation = header.GetStartOffset()
      Dim rec_header_bin() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(recHeader)
      Me._context.StoreBytes(rec_header_bin, next_recDataLocation)
   End Sub


   Private Function ReadHeaderFields(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
      Dim fields As New Dictionary(Of Integer, Object)
      ' The record at index i is stored under key i + 2, so index 3 goes to key 5. Records past
      ' index 13 are ignored.
      For index As Integer = 0 To parser.GetRecords().Count - 1
         Dim value As FieldValue = parser.GetRecords()(index)
         Select Case index
            Case 0
               ' Index 0 stores the header length rather than the record's own value.
               AddLongFieldIfAboveMinimum(fields, 2, parser.GetHeader().GetHeaderLength())
            Case 1
               ' A failed check ends the loop, and the fields gathered so far are still returned.
               If Not ValidateUtf8Length(fields, StringResources2.GetString(-1982306498), 3, value, 1) Then Exit For
            Case 2
               If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982302740), 4, value) Then Exit For
            Case 3
               If Not ValidateUriString(fields, StringResources2.GetString(-1982306513), 5, value, True) Then Exit For
            Case 4
               If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982302971), 6, value) Then Exit For
            Case 5
               If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982302935), 7, value) Then Exit For
            Case 6
               If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982306477), 8, value) Then Exit For
            Case 7
               If Not ValidateStringOrBlob(fields, StringResources2.GetString(-1982306437), 9, value) Then Exit For
            Case 8
               If Not ValidateGuid(fields, StringResources2.GetString(-1982320865), 10, value, False) Then Exit For
            Case 9
               If Not ValidateBooleanFlag(fields, StringResources2.GetString(-1982306461), 11, value) Then Exit For
            Case 10
               If Not ValidateTimestampResolution(fields, StringResources2.GetString(-1982302899), 12, value, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For
            Case 11
               If Not ValidateTimestampResolution(fields, StringResources2.GetString(-1982302849), 13, value, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For
            Case 12
               If Not ValidateTimestampResolution(fields, StringResources2.GetString(-1982302880), 14, value, RENLAVO.Utilities.TimestampResolution.Microseconds) Then Exit For
            Case 13
               If Not ValidateNonNegative(fields, StringResources2.GetString(-1982302883), 15, value) Then Exit For
         End Select
      Next
      Return fields
   End Function
End Class
