''' <summary>
''' Checks that a parsed history row holds its URL: a row with no value after the id, or whose URL
''' is empty or cut short by an overflow page, is not valid.
''' </summary>
Friend NotInheritable Class HeaderValidator

    Private ReadOnly _isValid As Boolean

    Public Sub New(row As TableParser)
        If row.GetRecords().Count < 2 Then
            Return
        End If
        Dim url As FieldValue = row.GetRecords()(1)
        _isValid = Not url.NeedsLengthCheck() AndAlso Not String.IsNullOrEmpty(TryCast(url.GetValue(), String))
    End Sub

    Public Function IsValid() As Boolean
        Return _isValid
    End Function

End Class
