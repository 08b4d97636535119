Friend NotInheritable Class ModuleTableSchema
  Inherits TableSchema3

  Private _column As ColumnDefinition

  Public Sub New()
    MyBase.New(1, 2048)

    SetSortKey(5)

    DefineColumns()
  End Sub

  Private Sub DefineColumns()
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(1)
    _column.SetMaxValue(8185)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(1)
    _column.SetMaxValue(8185)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327918))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(1)
    _column.SetMaxValue(8185)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
    _column.GetValues().Add(SerialType.Integer32)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327254))
    _column.GetValues().Add(SerialType.Integer32)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327932))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer16)
    _column.GetValues().Add(SerialType.Constant1)
    AddColumn(_column)
  End Sub
End Class

Friend NotInheritable Class MetadataTableSchema4
  Inherits TableSchema3

  Private _column As ColumnDefinition

  Public Sub New()
    MyBase.New(6, 2048)

    SetSortKey(3)

    DefineColumns()
  End Sub

  Private Sub DefineColumns()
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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
    _column.GetValues().Add(SerialType.Blob)
    _column.SetMinValue(0)
    _column.SetMaxValue(1536)
    AddColumn(_column)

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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer32)
    _column.GetValues().Add(SerialType.Integer64)
    _column.GetValues().Add(SerialType.Constant0)
    AddColumn(_column)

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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer16)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    _column.GetValues().Add(SerialType.Null)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
    _column.GetValues().Add(SerialType.Blob)
    _column.GetValues().Add(SerialType.Null)
    _column.SetMinValue(28)
    _column.SetMaxValue(8185)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer32)
    _column.GetValues().Add(SerialType.Integer64)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Null)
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

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982327284))
    _column.GetValues().Add(SerialType.Blob)
    _column.GetValues().Add(SerialType.Null)
    _column.SetMinValue(4)
    _column.SetMaxValue(8185)
    AddColumn(_column)

    Dim defaultColumn As New ColumnDefinition(False, StringResources2.GetString(-1982320676))
    defaultColumn.SetDefault(True)
    _column = defaultColumn
    _column.GetValues().Add(SerialType.Null)
    AddColumn(_column)

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982327254))
    _column.GetValues().Add(SerialType.Null)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Integer48)
    _column.GetValues().Add(SerialType.Integer64)
    AddColumn(_column)

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982326823))
    _column.GetValues().Add(SerialType.Null)
    _column.GetValues().Add(SerialType.Blob)
    _column.SetMinValue(4)
    _column.SetMaxValue(8185)
    AddColumn(_column)
  End Sub
End Class
