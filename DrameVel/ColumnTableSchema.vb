''' <summary>
''' Declares a sixteen-column table layout. The constructor passes 6, 32768 and 6 to the base, sets
''' the sort key, and then InitializeColumns builds each ColumnDefinition in turn and hands it to
''' AddColumn. The AddColumn calls run in the order listed, so this sequence is the order in which
''' the base receives the columns.
''' </summary>
Friend NotInheritable Class ColumnTableSchema
    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused for every column; after construction it still points at the last
    ''' column added.
    ''' </summary>
    Private column As ColumnDefinition

    Public Sub New()
        MyBase.New(6, 32768, 6)
        ' Runs before InitializeColumns, so no column has been added yet when the sort key 8 is
        ' set.
        SetSortKey(8)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' The first column is the default one and allows only Null, as is the first column of the
        ' other two table schemas.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        column.GetValues.Add(SerialType.Null)
        AddColumn(column)
        ' Four text columns share the same bounds of 0 to 8185; the fifth one below differs only
        ' in having a minimum of 1.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300621))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(0)
        column.SetMaxValue(8185)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(0)
        column.SetMaxValue(8185)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(0)
        column.SetMaxValue(8185)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982327437))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(0)
        column.SetMaxValue(8185)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(1)
        column.SetMaxValue(8185)
        AddColumn(column)
        ' Numeric columns list every serial type they may take; this one accepts either Integer32
        ' or Integer48.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300486))
        column.GetValues.Add(SerialType.Integer32)
        column.GetValues.Add(SerialType.Integer48)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300503))
        column.GetValues.Add(SerialType.Integer64)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300435))
        column.GetValues.Add(SerialType.Integer64)
        AddColumn(column)
        ' These three columns each accept Integer8, Constant0 or Constant1.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300454))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300469))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300662))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        ' Unlike the neighbouring columns, this column and the next also allow Null, and this one
        ' additionally allows Integer16.
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300584))
        column.GetValues.Add(SerialType.Null)
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Integer16)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982300599))
        column.GetValues.Add(SerialType.Null)
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        ' The last two columns are the only ones in this schema that pass False as the first
        ' constructor argument; the final one accepts only Constant0 or Constant1.
        column = New ColumnDefinition(False, StringResources2.GetString(-1982300549))
        column.GetValues.Add(SerialType.Integer8)
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
        column = New ColumnDefinition(False, StringResources2.GetString(-1982300565))
        column.GetValues.Add(SerialType.Constant0)
        column.GetValues.Add(SerialType.Constant1)
        AddColumn(column)
    End Sub

End Class
