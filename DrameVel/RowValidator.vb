''' <summary>
''' Checks the first five fields of a parsed table row by position and returns False at the first
''' failure. Field 0 must be a non-blank string matching a pattern from StringResources2, and field
''' 1 a number from 0 to 4. Field 2 must be non-negative, and fields 3 and 4 must be 0,
''' Long.MaxValue or strictly between 12591158400000000 and 15778368000000000. Later fields are not
''' checked, so an empty row returns True. A raw value that CStr or CLng cannot convert throws
''' instead of returning False.
''' </summary>
Friend NotInheritable Class RowValidator

   Friend Shared Function ValidateRow(ByVal table As TableParser) As Boolean
      For c As Integer = 0 To table.GetRecords().Count - 1
         Dim trp As FieldValue = table.GetRecords().Item(c)

         Select Case c

            Case 0 ' => Code_SC_1_4 = 3
               If Not RowValidator.IsValidName(CStr(trp.GetRawValue)) Then Return False
            Case 1 ' => Depth_of_text_SC_1_10 = 4
               If Not RowValidator.IsValidKind(CLng(trp.GetRawValue)) Then Return False
            Case 2 ' => LengthOf32BitValues_SC_1_11 = 5
               If CLng(trp.GetRawValue) < 0L Then Return False
            Case 3 ' => DateFirstCreated_SC_3_1 = 6
               If Not RowValidator.IsValidTimestamp(CLng(trp.GetRawValue)) Then Return False
            Case 4 ' => DateModified_SC_3_2 = 7
               If Not RowValidator.IsValidTimestamp(CLng(trp.GetRawValue)) Then Return False

         End Select
      Next

      Return True

   End Function

#Region " Validation procedures "

   Friend Shared Function MatchesNamePattern(ByVal str As String) As Boolean
      Return Text.RegularExpressions.Regex.IsMatch(str, StringResources2.GetString(-1982323896))
   End Function

   Friend Shared Function IsValidName(ByVal str As String) As Boolean
      If String.IsNullOrWhiteSpace(str) Then Return False
      Return RowValidator.MatchesNamePattern(str)
   End Function

   Friend Shared Function IsValidKind(ByVal value As Long) As Boolean
      Return value >= 0L AndAlso value <= 4L
   End Function

   Friend Shared Function IsValidTimestamp(ByVal date4 As Long) As Boolean
      If date4 = 0L _
             OrElse (date4 > 12591158400000000L AndAlso date4 < 15778368000000000L) _
             OrElse date4 = Long.MaxValue Then
         Return True
      Else
         Return False
      End If
   End Function

#End Region

End Class
