Friend NotInheritable Class IndexTableSchema
    Inherits TableSchema3

    Private column As ColumnDefinition

    ''' <summary>
    ''' The base receives 3 and 4096, and no sort key is set.
    ''' </summary>
    Public Sub New()
        MyBase.New(3, 4096)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' Shared field: finish configuring each column before the next New. The first column is
        ' the default and accepts only Null.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302321))
        column.SetDefault(True)
        column.GetValues.Add(SerialType.Null)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        ' These two string columns use 1048569 and 134217721 as second bounds, far above the 8185
        ' used elsewhere.
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(0)
        column.SetMaxValue(1048569)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(0)
        column.SetMaxValue(134217721)
        AddColumn(column)
        ' This column accepts Constant1 but not Constant0, unlike the two that follow.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982323293))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Integer16)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302246))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Integer16)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302257))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Integer16)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302676))
        column.GetValues.Add(SerialType.Null)
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        ' These columns accept Integer48 only. The next two also allow Constant0.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982322814))
        column.GetValues.Add(SerialType.Integer48)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302221))
        column.GetValues.Add(SerialType.Integer48)
        column.GetValues.Add(SerialType.Constant0)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302238))
        column.GetValues.Add(SerialType.Integer48)
        column.GetValues.Add(SerialType.Constant0)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302625))
        column.GetValues.Add(SerialType.Integer48)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302643))
        column.GetValues.Add(SerialType.Integer48)
        AddColumn(column)
        ' Fixed size: both bounds are 12.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(12)
        column.SetMaxValue(12)
        AddColumn(column)
        ' The last column accepts only Constant0 and Constant1.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982302598))
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
    End Sub

End Class
