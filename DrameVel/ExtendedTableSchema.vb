''' <summary>
''' Table kind 1 of the records HistoryRecordReader reads. Each column is defined as the same column
''' is in the other layouts of the table.
''' </summary>
Friend NotInheritable Class ExtendedTableSchema
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        SetSortKey(4)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323427))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323447))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323451))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323405))
        _column.GetValues().Add(SerialType.Floating)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323422))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323375))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(10)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323382))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)
    End Sub

End Class
