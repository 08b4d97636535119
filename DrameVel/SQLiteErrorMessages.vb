Imports System.Data.SQLite

''' <summary>
''' Turns SQLite result codes and exceptions into localized or single-line text.
''' </summary>
Friend NotInheritable Class SQLiteErrorMessages

   Public Shared Function ErrorCodeText(errCode As Integer) As String
      ' Extended result codes keep the primary code in the low 8 bits. For example, 266 And &HFF
      ' gives 10, which is IoErr.
      Select Case CType(errCode And &HFF, SQLiteErrorCode)
         Case SQLiteErrorCode.Abort : Return LocalizedStrings.GetResourceText03()
         Case SQLiteErrorCode.Auth : Return LocalizedStrings.GetResourceText04()
         Case SQLiteErrorCode.Busy : Return LocalizedStrings.GetResourceText05()
         Case SQLiteErrorCode.CantOpen : Return LocalizedStrings.GetResourceText06()
         Case SQLiteErrorCode.Constraint : Return LocalizedStrings.GetResourceText07()
         Case SQLiteErrorCode.Corrupt : Return LocalizedStrings.GetResourceText08()
         Case SQLiteErrorCode.Empty : Return LocalizedStrings.GetResourceText09()
         Case SQLiteErrorCode.Error : Return LocalizedStrings.GetResourceText01()
         Case SQLiteErrorCode.Format : Return LocalizedStrings.GetResourceText10()
         Case SQLiteErrorCode.Full : Return LocalizedStrings.GetResourceText11()
         Case SQLiteErrorCode.Internal : Return LocalizedStrings.GetResourceText12()
         Case SQLiteErrorCode.Interrupt : Return LocalizedStrings.GetResourceText13()
         Case SQLiteErrorCode.IoErr : Return LocalizedStrings.GetResourceText14()
         Case SQLiteErrorCode.Locked : Return LocalizedStrings.GetResourceText15()
         Case SQLiteErrorCode.Mismatch : Return LocalizedStrings.GetResourceText16()
         Case SQLiteErrorCode.Misuse : Return LocalizedStrings.GetResourceText17()
         Case SQLiteErrorCode.NoLfs : Return LocalizedStrings.GetResourceText18()
         Case SQLiteErrorCode.NoMem : Return LocalizedStrings.GetResourceText19()
         Case SQLiteErrorCode.NotADb : Return LocalizedStrings.GetResourceText20()
         Case SQLiteErrorCode.NotFound : Return LocalizedStrings.GetResourceText21()
         Case SQLiteErrorCode.Notice : Return LocalizedStrings.GetResourceText22()
         Case SQLiteErrorCode.Perm : Return LocalizedStrings.GetResourceText23()
         Case SQLiteErrorCode.Protocol : Return LocalizedStrings.GetResourceText24()
         Case SQLiteErrorCode.Range : Return LocalizedStrings.GetResourceText25()
         Case SQLiteErrorCode.ReadOnly : Return LocalizedStrings.GetResourceText02()
         Case SQLiteErrorCode.Row : Return LocalizedStrings.GetResourceText26()
         Case SQLiteErrorCode.Schema : Return LocalizedStrings.GetResourceText27()
         Case SQLiteErrorCode.TooBig : Return LocalizedStrings.GetResourceText28()
         Case SQLiteErrorCode.Warning : Return LocalizedStrings.GetResourceText30()
         ' Any code not listed above, including success codes, gets the generic text.
         Case Else : Return LocalizedStrings.GetResourceText29()
      End Select
   End Function
   Public Shared Function ExceptionSummary(exc As SQLiteException, logErrorCode As Boolean) As String
      ' A missing exception yields an empty string, not Nothing.
      If (exc Is Nothing) Then Return String.Empty

      ' CR and LF are split separately, so CRLF leaves empty pieces between them. Only the last
      ' piece is kept, and a message ending in a line break gives an empty line.
      Dim lines = exc.Message.Split(Environment.NewLine.ToCharArray(), StringSplitOptions.None)
      Dim line = lines.LastOrDefault()?.Trim()

      If (logErrorCode) Then
         Return String.Format("[{0}] {1}", exc.ErrorCode, line)

      Else
         Return line

      End If
   End Function
   ''' <summary>
   ''' exc must not be Nothing, because it is read without a check.
   ''' </summary>
   Public Shared Function ExceptionDetails(exc As SQLiteException) As String
      Dim line = "[{0}] {1}{2}{3}"
      Return String.Format(line, exc.ErrorCode, exc.Message, Environment.NewLine, exc.StackTrace)
   End Function
End Class
