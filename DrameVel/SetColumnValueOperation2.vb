' Tree-list operation that sets a Boolean column on nodes, either directly or by summarizing the
' children. Mode 1 writes the value to visible child nodes. Mode 2 sets each root node from its
' children's states.
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations

Friend Class SetColumnValueOperation2
  Inherits TreeListOperation

  Private _value As Boolean
  Private _mode As Integer
  Private _column As TreeListColumn

  Public Sub New(column As TreeListColumn, value As Boolean, mode As Integer)
    _mode = mode
    _column = column
    _value = value
  End Sub

  Public Overrides Sub Execute(node As TreeListNode)

    ' Mode 1 changes only visible nodes that have a parent; root nodes and hidden nodes are left
    ' unchanged.
    If _mode = 1 Then

      If node.ParentNode IsNot Nothing AndAlso node.Visible Then
        node.SetValue(_column, _value)
        Return
      End If

    ElseIf _mode = 2 AndAlso node.ParentNode Is Nothing Then

      ' Mode 2 counts the children's values. For example, 3 checked and 0 unchecked gives True, 0
      ' and 2 gives False, and 1 and 1 gives Nothing.
      Dim checkedCount As Integer = 0
      Dim uncheckedCount As Integer = 0

      For Each child As TreeListNode In node.Nodes
        If Convert.ToBoolean(child.GetValue(_column)) Then
          checkedCount += 1
        Else
          uncheckedCount += 1
        End If
      Next

      If checkedCount > 0 AndAlso uncheckedCount = 0 Then
        node.SetValue(_column, True)
        Return
      End If

      If uncheckedCount > 0 AndAlso checkedCount = 0 Then
        node.SetValue(_column, False)
        Return
      End If

      ' A mixed result, or a root with no children (both counts 0), writes Nothing.
      node.SetValue(_column, Nothing)

    End If

  End Sub

End Class
