''' <summary>
''' Record layout of 19 columns. Most text columns here accept no Null, so a NULL in those positions
''' fails the match.
''' </summary>
Friend NotInheritable Class StringTemplate
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Sub New()
        MyBase.New(2, 4096)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()

        ' The first column accepts only Null and is the only one marked as default.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(3)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(3)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        ' Only the 8-byte integer type is accepted. SQLite writes each integer with the smallest
        ' serial type that holds it. Values that fit in 6 bytes or fewer get a shorter type and
        ' fail this column.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' Every integer width from the constants up to 8 bytes is accepted, but not Null or a
        ' float.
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

        ' Accepts 0, 1 or a one-byte integer from -128 to 127.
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

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321106))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(127)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(127)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(255)
        AddColumn(_column)

        ' Text or blob with no Null, so a value must be present.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
        _column.GetValues().Add(SerialType.String)
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320754))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        ' The last two columns pass False as the first argument, unlike every earlier column.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982320742))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982321055))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)
    End Sub

End Class
