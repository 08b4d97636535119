''' <summary>
''' Table kind 2 of the records ValueSectionWriter reads. Each column is defined as the same column
''' is in the other layouts of the table (ProfileTemplate).
''' </summary>
Friend NotInheritable Class RecordSchemaV1
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(2, 32768)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, "sqlite_master")
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327437))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300200))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300213))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300166))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982300642))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982300398))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300179))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)
    End Sub

End Class
