''' <summary>
''' Table kind 3 of the records VersionedRecordParser reads. Each column is defined as the same
''' column is in the other layouts of the table (ModuleTableSchema, TableSchema).
''' </summary>
Friend NotInheritable Class BlobTableSchema
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 2048)
        SetSortKey(3)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12)
        _column.SetMaxValue(12)
        AddColumn(_column)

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
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327254))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327932))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)
    End Sub

End Class
