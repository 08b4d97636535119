''' <summary>
''' The instance callbacks are all empty. The shared methods do their work only when
''' GlobalFlag.GetFlag() returns True.
''' </summary>
Friend NotInheritable Class ErrorReporter2

  Private ReadOnly _section As SectionReader2
  Private ReadOnly _verbose As Boolean
  Private _ruleSet As RecordGroup

  Friend Sub New(section As SectionReader2, verbose As Boolean)
    _section = section
    _verbose = verbose
    ' This runs during construction, so a verbose reporter needs a non-null section.
    LogSectionInfo()
  End Sub

  Friend Shared Sub ReportError(index As Integer, value As FieldValue)
    GlobalFlag.GetFlag()
  End Sub

  Friend Shared Sub ReportError(index As Integer)
    GlobalFlag.GetFlag()
  End Sub

  ''' <summary>
  ''' A null dictionary is accepted. Enum.ToObject also accepts keys that have no named TEnum
  ''' member, so unmapped keys do not throw.
  ''' </summary>
  Friend Shared Sub ReportError(Of TEnum As Structure)(values As Dictionary(Of Integer, Object), key As Integer)
    If GlobalFlag.GetFlag() Then
      Dim missingKey As TEnum = CType([Enum].ToObject(GetType(TEnum), key), TEnum)
      If values IsNot Nothing Then
        For Each pair As KeyValuePair(Of Integer, Object) In values
          Dim presentKey As TEnum = CType([Enum].ToObject(GetType(TEnum), pair.Key), TEnum)
        Next
      End If
    End If
  End Sub

  Friend Shared Sub LogHeader()
    GlobalFlag.GetFlag()
  End Sub

  Friend Shared Sub CheckSection(section As SectionReader2)
    If GlobalFlag.GetFlag() Then
      Dim entryCount As Integer = section.GetEntries().Count
    End If
  End Sub

  ''' <summary>
  ''' Only stores the rule set; no member shown here reads it back.
  ''' </summary>
  Friend Sub SetRuleSet(ruleSet As RecordGroup)
    _ruleSet = ruleSet
  End Sub

  Friend Sub OnBegin()
  End Sub

  Friend Sub OnIndex(index As Integer)
  End Sub

  Friend Sub OnFinish()
  End Sub

  Friend Sub OnFlag(flag As Boolean)
  End Sub

  Friend Sub OnCount(count As Integer)
  End Sub

  Friend Sub OnReset()
  End Sub

  Friend Sub OnOffset(offset As Long)
  End Sub

  Friend Sub OnSkip()
  End Sub

  Friend Sub OnStop()
  End Sub

  Friend Sub OnItem(index As Integer, schema As TableSchema3)
  End Sub

  Friend Sub OnField(value As TypedValue, column As ColumnDefinition, schema As TableSchema3)
  End Sub

  Friend Sub OnColumn(value As TypedValue, column As ColumnDefinition, schema As TableSchema3)
  End Sub

  Friend Sub OnRow(value As TypedValue, column As ColumnDefinition, schema As TableSchema3)
  End Sub

  Friend Sub OnCell(value As TypedValue, column As ColumnDefinition, schema As TableSchema3)
  End Sub

  Friend Sub OnAction(schema As TableSchema3, index As Integer)
  End Sub

  Friend Sub OnEvent(schema As TableSchema3, index As Integer)
  End Sub

  Friend Sub OnNode(index As Integer, value As TypedValue)
  End Sub

  Friend Sub OnClose()
  End Sub

  Private Sub LogSectionInfo()
    ' The header length and start offset are read only in verbose mode.
    If _verbose Then
      Dim format As String = StringResources2.GetString(-1982254953)
      String.Format(format, _section.GetHeaderLength(), _section.GetStartOffset())
    End If
  End Sub

End Class
