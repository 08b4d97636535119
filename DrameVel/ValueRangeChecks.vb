''' <summary>
''' Shared predicates over a FieldValue's raw value: one always returns False. The other two return
''' False for Nothing and otherwise compare the CInt of the value, so 80 passes the at-least-80 test
''' and 1 fails the greater-than-one test.
''' </summary>
Friend NotInheritable Class ValueRangeChecks

	Friend Shared Function IsNeverMatch(value As FieldValue) As Boolean
		Return False
	End Function

	Friend Shared Function IsAtLeast80(value As FieldValue) As Boolean
		If value.GetRawValue Is Nothing Then
			Return False
		Else
			If CInt(value.GetRawValue) >= 80 Then
				Return True
			Else
				Return False
			End If
		End If
	End Function

	Friend Shared Function IsGreaterThanOne(value As FieldValue) As Boolean
		If value.GetRawValue Is Nothing Then
			Return False
		Else
			If CInt(value.GetRawValue) > 1 Then
				Return True
			Else
				Return False
			End If
		End If
	End Function

End Class
