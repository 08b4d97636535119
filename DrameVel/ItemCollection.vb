''' <summary>
''' Groups the record tables found in one file under that file's name, which also serves as its
''' display text.
''' </summary>
Friend Class ItemCollection

  Public Sub New(grantedFileName As String)
    FileName = grantedFileName
    FileData = New List(Of RecordTable)
  End Sub

  Private FileName As String = String.Empty

  Public Function GetTitle() As String
    Return FileName
  End Function

  Private FileData As List(Of RecordTable)

  Public Function GetItems() As IReadOnlyList(Of RecordTable)
    ' The read-only wrapper shows the live list, so tables added later through AddItem appear in
    ' it too.
    Return FileData.AsReadOnly()
  End Function

  Public Sub AddItem(value As RecordTable)
    FileData.Add(value)
  End Sub

  Public Overrides Function ToString() As String
    Return FileName
  End Function

End Class
