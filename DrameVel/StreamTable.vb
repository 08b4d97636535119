''' <summary>
''' Defines a ten-column schema on TableSchema3, constructed with 1 and 4096 and given sort key 4
''' before the columns are added in written order through the reused _column scratch field. Each
''' ColumnDefinition pairs a name from StringResources2 with the SerialType values listed through
''' GetValues.
''' </summary>
Friend NotInheritable Class StreamTable
	Inherits TableSchema3

	' Variables Locales
	Private _column As ColumnDefinition

	' Inicialización
	Public Sub New()

		MyBase.New(1, 4096)
		SetSortKey(4)

		InitializeColumns()

	End Sub

	' Inicializa el objeto
	' Crea las propiedades
	Private Sub InitializeColumns()

		' Shares its name id, SetDefault(True) and Null-only type list with the twenty-fourth
		' column of SchemaTable.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
		_column.SetDefault(True)

		_column.GetValues().Add(SerialType.Null)

		AddColumn(_column)

		' Accepts Constant1, Integer8 or Integer16 but not Constant0.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327733))

		_column.GetValues().Add(SerialType.Constant1)
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Integer16)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))

		_column.GetValues().Add(SerialType.String)
		_column.SetMaxValue(4)
		_column.SetMaxValue(8185)
		AddColumn(_column)

		' This and the next column accept the same six types, Constant0 through Integer48, with no
		' bounds set.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327370))

		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Integer16)
		_column.GetValues().Add(SerialType.Integer24)
		_column.GetValues().Add(SerialType.Integer32)
		_column.GetValues().Add(SerialType.Integer48)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327336))

		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Integer16)
		_column.GetValues().Add(SerialType.Integer24)
		_column.GetValues().Add(SerialType.Integer32)
		_column.GetValues().Add(SerialType.Integer48)

		AddColumn(_column)

		' Accepts only Integer48, unlike the wider lists before it.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327412))

		_column.GetValues().Add(SerialType.Integer48)

		AddColumn(_column)

		' This and the three columns after it each accept String alone.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))

		_column.GetValues().Add(SerialType.String)
		_column.SetMaxValue(0)
		_column.SetMaxValue(8185)
		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327350))

		_column.GetValues().Add(SerialType.String)
		_column.SetMaxValue(0)
		_column.SetMaxValue(8185)
		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327303))

		_column.GetValues().Add(SerialType.String)
		_column.SetMaxValue(0)
		_column.SetMaxValue(8185)
		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327307))

		_column.GetValues().Add(SerialType.String)
		_column.SetMaxValue(0)
		_column.SetMaxValue(8185)
		AddColumn(_column)


	End Sub

End Class
