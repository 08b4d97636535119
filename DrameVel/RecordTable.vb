Friend MustInherit Class RecordTable

	Private _entries As Dictionary(Of Integer, FileEntry)
	Private _active As Boolean
	Private _typeCode As Integer

	Public Sub New(ByVal typeCode As Integer)
		_typeCode = typeCode
		_entries = New Dictionary(Of Integer, FileEntry)()
		_active = True
	End Sub

	Public Function GetItems() As IReadOnlyDictionary(Of Integer, FileEntry)
		Return _entries
	End Function

	Public Function IsActive() As Boolean
		Return _active
	End Function

	Public Sub SetActive(ByVal value As Boolean)
		_active = value
	End Sub

	Public Function GetTypeCode() As Integer
		Return _typeCode
	End Function

	Public Sub AddEntry(ByVal entry As FileEntry)
		_entries.Add(entry.GetKind(), entry)
	End Sub

	Public Overrides Function ToString() As String
		Return String.Format(StringResources2.GetString(-1982329154), MyBase.ToString(), IsActive())
	End Function

	Public Function FilterByKind(ByVal kind As CharClass) As IReadOnlyDictionary(Of Integer, FileEntry)
		Dim result As New Dictionary(Of Integer, FileEntry)()
		For Each pair As KeyValuePair(Of Integer, FileEntry) In _entries
			If pair.Value.GetKindInfo() = kind Then
				If pair.Value.IsCompressed() Then
					result.Add(pair.Key, pair.Value)
				End If
			End If
		Next
		Return result
	End Function

	Public Function FilterByKindOnly(ByVal kind As CharClass) As IReadOnlyDictionary(Of Integer, FileEntry)
		Dim result As New Dictionary(Of Integer, FileEntry)()
		For Each pair As KeyValuePair(Of Integer, FileEntry) In _entries
			If pair.Value.GetKindInfo() = kind Then
				result.Add(pair.Key, pair.Value)
			End If
		Next
		Return result
	End Function

	Public Function FilterUpTo(ByVal maxKind As Byte) As IReadOnlyDictionary(Of Integer, FileEntry)
		Dim result As New Dictionary(Of Integer, FileEntry)()
		For Each pair As KeyValuePair(Of Integer, FileEntry) In _entries
			If pair.Value.GetKind() <= maxKind Then
				If pair.Value.GetKindInfo() = CharClass.Primary Then
					result.Add(pair.Key, pair.Value)
				End If
			Else
				Exit For
			End If
		Next
		Return result
	End Function

	Public Function GetEntry(ByVal kind As Short) As FileEntry
		Dim entry As FileEntry = Nothing
		_entries.TryGetValue(kind, entry)
		If entry Is Nothing Then
			Throw New ArgumentException(String.Format(StringResources2.GetString(-1982329177), kind))
		End If
		Return entry
	End Function

End Class
