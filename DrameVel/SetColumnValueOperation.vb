Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations

''' <summary>
''' Sets a boolean value in a column for every visited tree list node.
''' </summary>
Friend NotInheritable Class SetColumnValueOperation
	Inherits TreeListOperation

	Private ReadOnly _column As TreeListColumn
	Private ReadOnly _value As Boolean

	Public Sub New(ByVal column As TreeListColumn, ByVal value As Boolean)
		_column = column
		_value = value
	End Sub

	''' <summary>
	''' The value is fixed at construction, so every visited node gets the same value whatever it
	''' held before.
	''' </summary>
	Public Overrides Sub Execute(ByVal node As TreeListNode)
		node.SetValue(_column, _value)
	End Sub
End Class
