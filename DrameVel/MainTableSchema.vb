''' <summary>
''' Table kind 13 of the records MetadataSectionBuilder reads. Each column is defined as the same
''' column is in the other layouts of the table (ArchiveTableSchema, PropertyTableSchema,
''' EntryTable, ColumnSchema, FieldTableSchema2, NameTableSchema, ExtendedColumnSchema,
''' TableDefinition).
''' </summary>
Friend NotInheritable Class MainTableSchema
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(13, 4096, 4)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36)
        _column.SetMaxValue(36)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320902))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320916))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321128))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321142))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320681))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982324085))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320818))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982321106))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320815))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320838))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320856))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320888))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982321057))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(57)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982321073))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(57)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982321055))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(70)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320704))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(45)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982321039))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(80)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321650))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320652))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(80)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320770))
        _column.GetValues().Add(SerialType.String)
        _column.SetEnabled(True)
        _column.SetMinValue(0)
        _column.SetMaxValue(10)
        AddColumn(_column)
    End Sub

End Class
