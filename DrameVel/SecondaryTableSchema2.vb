''' <summary>
''' Table kind 3 of the records VersionedRecordReader2 reads. Each column is defined as the same
''' column is in the other layouts of the table (ExtendedSchema, ExtendedTableSchema2).
''' </summary>
Friend NotInheritable Class SecondaryTableSchema2
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 32768)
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
        _column.SetMinValue(10)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301712))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301727))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301923))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301942))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12)
        _column.SetMaxValue(12)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301904))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301916))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982328083))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301867))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(10)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301827))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982327733))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301843))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982306669))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982306684))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)
    End Sub

End Class
