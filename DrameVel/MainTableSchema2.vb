''' <summary>
''' Describes one table layout to the TableSchema3 base. The constructor passes 2, 2048 and 4 to the
''' base, sets sort key 3, and then adds eleven columns. Each column is a ColumnDefinition with a
''' name taken from StringResources2, the serial types it may hold and, for most string columns, a
''' minimum and maximum value. The single _column field is reused for each definition before
''' AddColumn, so column order is call order. Several columns accept Null alongside String; one is
''' bounded at exactly 36 and another at 0 to 57.
''' </summary>
Friend NotInheritable Class MainTableSchema2
	Inherits TableSchema3

	Private _column As ColumnDefinition

	Public Sub New()
		MyBase.New(2, 2048, 4)
		Me.SetSortKey(3)
		Me.DefineColumns()
	End Sub

	Private Sub DefineColumns()

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(1)
		Me._column.SetMaxValue(134217721)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me._column.GetValues.Add(SerialType.Integer8)
		Me._column.GetValues.Add(SerialType.Integer16)
		Me._column.GetValues.Add(SerialType.Integer24)
		Me._column.GetValues.Add(SerialType.Null)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(134217721)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982328864))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(134217721)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982329071))
		Me._column.GetValues.Add(SerialType.Integer32)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982329031))
		Me._column.GetValues.Add(SerialType.Constant1)
		Me._column.GetValues.Add(SerialType.Integer8)
		Me._column.GetValues.Add(SerialType.Integer16)
		Me._column.GetValues.Add(SerialType.Integer24)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982329048))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(36)
		Me._column.SetMaxValue(36)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982328968))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(57)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982328969))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(1048569)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982328985))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(1048569)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982329707))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(1048569)
		Me.AddColumn(Me._column)
	End Sub

End Class
