''' <summary>
''' Defines a fifteen-column table layout for the TableSchema3 base, passing 1 and 32768 to its
''' constructor and setting no sort key. Columns are added in call order through the reused _column
''' field, each with a resource-supplied name, its permitted serial types and, for string columns,
''' minimum and maximum values. The first column is marked as the default and accepts only Null.
''' Most string columns cap at 8185, with minimums of 0, 1, 8 or 12, while one is held to 12 to 38.
''' Several columns are Integer48, some also allowing Null or the constant 0.
''' </summary>
Friend NotInheritable Class SecondaryTableSchema
	Inherits TableSchema3

	Private _column As ColumnDefinition

	Public Sub New()
		MyBase.New(1, 32768)
		Me.DefineColumns()
	End Sub

	Private Sub DefineColumns()
		Dim firstColumn As ColumnDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
		firstColumn.SetDefault(True)
		Me._column = firstColumn
		Me._column.GetValues.Add(SerialType.Null)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327322))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(12)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302740))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.SetMinValue(1)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302948))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.SetMinValue(8)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302971))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302935))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(0)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302883))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me._column.GetValues.Add(SerialType.Integer8)
		Me._column.GetValues.Add(SerialType.Integer16)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302899))
		Me._column.GetValues.Add(SerialType.Integer48)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302849))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Integer48)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302880))
		Me._column.GetValues.Add(SerialType.Integer48)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982303606))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.SetMinValue(1)
		Me._column.SetMaxValue(8185)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
		Me._column.GetValues.Add(SerialType.String)
		Me._column.SetMinValue(12)
		Me._column.SetMaxValue(38)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982303558))
		Me._column.GetValues.Add(SerialType.Null)
		Me._column.GetValues.Add(SerialType.Integer48)
		Me._column.GetValues.Add(SerialType.Constant0)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982303583))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me.AddColumn(Me._column)

		Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982303536))
		Me._column.GetValues.Add(SerialType.Constant0)
		Me._column.GetValues.Add(SerialType.Constant1)
		Me._column.GetValues.Add(SerialType.Integer8)
		Me.AddColumn(Me._column)
	End Sub
End Class
