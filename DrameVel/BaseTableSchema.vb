''' <summary>
''' Table kind 1 of the records DictionarySection reads. Each column is defined as the same column
''' is in the other layouts of the table (MainTableSchema2).
''' </summary>
Friend NotInheritable Class BaseTableSchema
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 2048, 4)
        SetSortKey(3)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328864))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(134217721)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982329071))
        _column.GetValues().Add(SerialType.Integer32)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982329031))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982329048))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36)
        _column.SetMaxValue(36)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982329008))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328968))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(57)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328969))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328985))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982329707))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0)
        _column.SetMaxValue(1048569)
        AddColumn(_column)
    End Sub

End Class
