''' <summary>
''' Returns as text the largest Long parsed from Values, skipping unparsable entries; the result is
''' never below 0.
''' </summary>
Friend NotInheritable Class MaxNumberFinder

  Public Shared Function FindMaxNumber(ByVal Values() As String) As String

    Dim Count As Long
    Dim Value As Long

    For Each str As String In Values
      If Long.TryParse(str, Value) Then
        If Value > Count Then Count = Value
      End If
    Next

    Return Count.ToString

  End Function


End Class
