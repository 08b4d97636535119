''' <summary>
''' Defines a table schema of 27 columns on TableSchema3, constructed with 18 and 2048 and given
''' sort key 3 before any column exists. Each column is a ColumnDefinition whose GetValues list
''' names the SerialType values it accepts, optionally narrowed by SetMinValue and SetMaxValue
''' bounds, and is handed to AddColumn in the order written. The _column field is reused scratch for
''' each definition, so after construction it still points at the last column added. Columns with no
''' bounds call, such as the integer-only ones, are constrained only by their accepted-type lists.
''' </summary>
Friend NotInheritable Class SchemaTable
	Inherits TableSchema3

	' Variables locales
	Private _column As ColumnDefinition

	' Inicialización
	Public Sub New()

		MyBase.New(18, 2048)
		SetSortKey(3)

		InitializeColumns()

	End Sub

	' Inicializa el objeto
	' Crea las propiedades
	Private Sub InitializeColumns()

		' The first column is one of only three String columns with a non-zero lower bound: 12
		' here, 8 at the eighth column and 16 at the seventeenth.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(12)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		' Blob column whose upper bound of 1536 is tighter than the 8185 used by most String
		' columns.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
		_column.GetValues().Add(SerialType.Blob)
		_column.SetMinValue(0)
		_column.SetMaxValue(1536)

		AddColumn(_column)

		' Both bounds are 0 here, whereas the neighbouring String columns run from 0 to 8185.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(0)
		_column.SetMaxValue(0)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(8)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		' Accepts Constant0 and three integer widths but not Integer16; the last column accepts
		' the same four types, listed in another order.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Integer32)
		_column.GetValues().Add(SerialType.Integer64)
		_column.GetValues().Add(SerialType.Constant0)

		AddColumn(_column)

		' This and the next two columns share Integer8, Constant0 and Constant1; the third of them
		' also admits Null.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)
		_column.GetValues().Add(SerialType.Null)

		AddColumn(_column)

		' Widest of the small-integer columns: Integer16 joins Integer8, Constant0, Constant1 and
		' Null.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Integer16)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)
		_column.GetValues().Add(SerialType.Null)

		AddColumn(_column)

		' Blob that may also be Null, with a lower bound of 28.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
		_column.GetValues().Add(SerialType.Blob)
		_column.GetValues().Add(SerialType.Null)
		_column.SetMinValue(28)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322352))
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)
		_column.GetValues().Add(SerialType.Null)

		AddColumn(_column)

		' This Blob and the next String column are the only two capped at 127, with lower bounds
		' 48 and 16.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327215))
		_column.GetValues().Add(SerialType.Blob)
		_column.SetMinValue(48)
		_column.SetMaxValue(127)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327169))
		_column.GetValues().Add(SerialType.String)
		_column.SetMinValue(16)
		_column.SetMaxValue(127)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982322324))
		_column.GetValues().Add(SerialType.String)
		_column.GetValues().Add(SerialType.Null)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327048))
		_column.GetValues().Add(SerialType.String)
		_column.GetValues().Add(SerialType.Null)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327168))
		_column.GetValues().Add(SerialType.String)
		_column.GetValues().Add(SerialType.Null)
		_column.SetMinValue(0)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		' Same accepted types as the fifteenth column, listed with Null first; this column and the
		' next share an identical type set.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327063))
		_column.GetValues().Add(SerialType.Null)
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327077))
		_column.GetValues().Add(SerialType.Null)
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Constant1)

		AddColumn(_column)

		' Blob or Null from 4 to 8185; the twenty-sixth column has the same types and bounds with
		' Null listed first.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327284))
		_column.GetValues().Add(SerialType.Blob)
		_column.GetValues().Add(SerialType.Null)
		_column.SetMinValue(4)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		' The only column here marked with SetDefault(True), and it accepts Null alone;
		' StreamTable opens with a column built from the same name id and settings.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
		_column.SetDefault(True)

		_column.GetValues().Add(SerialType.Null)

		AddColumn(_column)

		' Accepts Null, Constant0 or Integer64, with no narrower integer widths.
		_column = New ColumnDefinition(True, StringResources2.GetString(-1982327254))
		_column.GetValues().Add(SerialType.Null)
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Integer64)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982326823))
		_column.GetValues().Add(SerialType.Null)
		_column.GetValues().Add(SerialType.Blob)
		_column.SetMinValue(4)
		_column.SetMaxValue(8185)

		AddColumn(_column)

		_column = New ColumnDefinition(True, StringResources2.GetString(-1982326848))
		_column.GetValues().Add(SerialType.Constant0)
		_column.GetValues().Add(SerialType.Integer8)
		_column.GetValues().Add(SerialType.Integer32)
		_column.GetValues().Add(SerialType.Integer64)

		AddColumn(_column)
	End Sub

End Class
