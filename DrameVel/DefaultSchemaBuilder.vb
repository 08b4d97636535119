''' <summary>
''' Table kind 1 of the records BinaryTableReader reads. Each column is defined as the same column
''' is in the other layouts of the table (TypeDefTableLayout, SystemTableSchema).
''' </summary>
Friend NotInheritable Class DefaultSchemaBuilder
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        SetSortKey(3)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321782))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321732))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321667))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321711))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)
    End Sub

End Class
