''' <summary>
''' Describes one file entry: a kind index, a name and a compression flag fixed at construction,
''' plus offset, length, flags, a count and a column block that are filled in later through setters.
''' It can be classified by kind and formatted for display.
''' </summary>
Friend Class FileEntry

  Public Sub New(grantedIndex As Short, grantedIdentifier As String, Optional grantedClient As Boolean = False)
    Me.Index = grantedIndex
    Me.Identifier = grantedIdentifier
    Me.Client = grantedClient
  End Sub

  ''' <summary> Индекс </summary>
  Private Index As Short

  Public Function GetKind() As Short
    Return Index
  End Function

  Private Offset As Long

  Public Function GetOffset() As Long
    Return Offset
  End Function

  Public Sub SetOffset(value As Long)
    Offset = value
  End Sub

  Private Length As Long

  Public Function GetLength() As Long
    Return Length
  End Function

  Public Sub SetLength(value As Long)
    Length = value
  End Sub

  ''' <summary> Идентификатор </summary>
  Private Identifier As String = String.Empty

  Public Function GetName() As String
    Return Identifier
  End Function

  Private Flags As Integer

  Public Function GetFlags() As Integer
    Return Flags
  End Function

  Public Sub SetFlags(value As Integer)
    Flags = value
  End Sub

  Public Function GetKindInfo() As CharClass
    ' Classifies again from Index on every call; nothing is cached.
    Return BinaryValueReader.ClassifyCharacter(Index)
  End Function

  Private Client As Boolean = False

  Public Function IsCompressed() As Boolean
    Return Client
  End Function

  Private Total As Integer

  ''' <summary>
  ''' Returns Total, set through SetIndex; this is separate from Index, which GetKind returns.
  ''' </summary>
  Public Function GetIndex() As Integer
    Return Total
  End Function

  Public Sub SetIndex(value As Integer)
    Total = value
  End Sub

  ''' <summary>
  ''' Stays Nothing until SetBlock is called.
  ''' </summary>
  Private Block As ColumnKind = Nothing

  Public Function GetBlock() As ColumnKind
    Return Block
  End Function

  Public Sub SetBlock(value As ColumnKind)
    Block = value
  End Sub

  Public Overrides Function ToString() As String
    ' Formats the kind, the name and Total with a resource template.
    Return String.Format(StringResources2.GetString(-1982332569), GetKind(), GetName(), GetIndex())
  End Function

End Class
