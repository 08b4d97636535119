Imports RENLAVO.Utilities

Friend MustInherit Class BinaryRecordBase
  Implements IBinaryReadable
  Protected Owner As ShellItemTable
  Protected Context As RecordTable
  Protected Names As List(Of String)

  Private _flagged As Boolean

  Public MustOverride Sub ReadFrom(ByVal reader As IO.BinaryReader) Implements IBinaryReadable.ReadFrom
  Public MustOverride Function BuildDictionary() As Dictionary(Of Integer, Object)

  Protected Sub New(ByVal itemTable As ShellItemTable, ByVal recordTable As RecordTable)
    Owner = itemTable
    Context = recordTable
    Names = New List(Of String)
  End Sub

  Public Function IsFlagged() As Boolean
    Return _flagged
  End Function

  Public Sub SetFlagged(ByVal value As Boolean)
    _flagged = value
  End Sub

  Protected Function JoinNames(ByVal list As List(Of String)) As String
    Dim builder As New System.Text.StringBuilder()
    For Each name As String In list
      Dim item As String = name

      If item Is list.Last Then
        builder.Append(item)
      Else
        builder.Append(item).Append(StringResources2.GetString(-1982329212))
      End If
    Next
    Return builder.ToString
  End Function
End Class

Friend NotInheritable Class ScriptGateway
  Private ReadOnly _values As Dictionary(Of Integer, Object)

  Public Sub New(ByVal id As Long, ByVal name As String)
    Initialize(id, name)
  End Sub

  Public Sub SendCommand(ByVal command As Integer, ByVal value As Object, ByVal id As Long)
    Dim args As Object() = New Object(3) {}
    args(0) = Me
    args(1) = command
    args(2) = value
    args(3) = id
    Dim runner As ActionRunner = ResourceLoader.GetInstance()
    Dim stream As IO.Stream = ResourceLoader.GetResourceStream()
    Dim token As String = "-S6r(-n-XY"
    runner.aty(stream, token, args)
  End Sub

  Public Function QueryName() As String
    Dim args As Object() = New Object(0) {}
    args(0) = Me
    Dim result As String = DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "?nEua-n-XO", args), String)
    Return result
  End Function

  Private Function MatchesName(ByVal name As String) As Boolean
    Dim args As Object() = New Object(1) {}
    args(0) = Me
    args(1) = name
    Dim result As Boolean = DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "SLlHI-n-XT", args), Boolean)
    Return result
  End Function

  Private Function MatchesId(ByVal id As Long) As Boolean
    Dim args As Object() = New Object(1) {}
    args(0) = Me
    args(1) = id
    Dim result As Boolean = DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "/M/S.-n-XR", args), Boolean)
    Return result
  End Function

  Private Sub Initialize(ByVal id As Long, ByVal name As String)
    Dim args As Object() = New Object(2) {}
    args(0) = Me
    args(1) = id
    args(2) = name
    ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "0.ee0-n-X\", args)
  End Sub
End Class
