' Checks a parsed row's fields at positions 1, 4 and 5.
Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class RowBlobChecker

    Friend Shared Function IsBlobEmpty(ByVal parser As TableParser) As Boolean

        Dim ar As String = CStr(parser.GetRecords()(1).GetValue())
        Dim aq As String = CStr(parser.GetRecords()(4).GetValue())
        Dim ap As Byte() = DirectCast(parser.GetRecords()(5).GetValue(), Byte())

        ' Returns True only when both text fields are non-empty and the byte field is null or
        ' empty; a non-byte value at position 5 makes DirectCast throw.
        Return (Not String.IsNullOrEmpty(ar)) AndAlso
               (Not String.IsNullOrEmpty(aq)) AndAlso
               ap.IsNullOrEmpty

    End Function

End Class
