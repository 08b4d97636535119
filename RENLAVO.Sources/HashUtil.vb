''' <summary>
''' Hashes a string's UTF-16 code units with FNV-1a, and returns the starting value for Nothing or
''' an empty string.
''' </summary>
Friend NotInheritable Class HashUtil

	Friend Shared Function ComputeHash(value As String) As UInteger
		Dim hash As UInteger = 2166136261UI
		If value IsNot Nothing Then
			Dim i As Integer = 0
			While i < value.Length
				' Multiplying in ULong avoids overflow, and the mask keeps only the low 32 bits
				' before CUInt.
				hash = CUInt(((CUInt(AscW(value(i))) Xor hash) * 16777619UL) And &HFFFFFFFFUL)
				i += 1
			End While
		End If
		Return hash
	End Function

End Class
