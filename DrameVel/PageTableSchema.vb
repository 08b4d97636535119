''' <summary>
''' Defines a twelve-column table layout for the TableSchema3 base, passing 2 and 4096 to its
''' constructor and setting no sort key. Columns are added in call order through the reused _column
''' field, each with a resource-supplied name, its permitted serial types and, for string columns,
''' minimum and maximum values (2 to 8185 for the first string column, from 0 for the others). The
''' first column is marked as the default and accepts only Null. The last two columns pass False as
''' the first ColumnDefinition argument, unlike the rest, and accept only the constants 0 and 1.
''' </summary>
Friend NotInheritable Class PageTableSchema
	Inherits TableSchema3

	Private _column As ColumnDefinition

	Public Sub New()
		MyBase.New(2, 4096)
		Me.DefineColumns()
	End Sub

	Private Sub DefineColumns()
		Dim firstColumn As ColumnDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
		firstColumn.SetDefault(True)
		Me._column = firstColumn
		Me._column.GetValues.Add(SerialType.Null)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327487))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(2)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327437))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
		Me._column.GetValues.Add(SerialType.Integer8)
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(64)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327538))
		Me._column.GetValues.Add(SerialType.Integer8)
		Me._column.GetValues.Add(SerialType.Integer16)
		Me._column.GetValues.Add(SerialType.Integer24)
		Me._column.GetValues.Add(SerialType.Integer32)
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327490))
		Me._column.GetValues.Add(SerialType.Integer64)
		Me._column.GetValues.Add(SerialType.Constant0)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320704))
		Me._column.GetValues.Add(SerialType.Integer64)
		Me._column.GetValues.Add(SerialType.Constant0)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327518))
		Me._column.GetValues.Add(SerialType.Integer64)
		Me._column.GetValues.Add(SerialType.Constant0)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327467))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me._column.GetValues.Add(SerialType.Integer8)
		Me._column.GetValues.Add(SerialType.Integer16)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982324496))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982327444))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me.AddColumn(Me._column)
	End Sub

End Class
