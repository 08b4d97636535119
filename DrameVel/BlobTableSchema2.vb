''' <summary>
''' Declares a six-column table layout and registers each column with the base class in a fixed
''' order, reusing one ColumnDefinition field for every column. The first column is marked default
''' and accepts only Null. The others list the serial types they allow, and the two String columns
''' also get minimum and maximum values; the last one has both set to 38. The base constructor
''' receives 3, 1024 and a UnicodeEncoding instance.
''' </summary>
Friend NotInheritable Class BlobTableSchema2
    Inherits TableSchema3

    Private column As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 1024, New Text.UnicodeEncoding)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        column = New ColumnDefinition(True, StringResources2.GetString(-1982252905))
        column.SetDefault(True)
        column.GetValues.Add(SerialType.Null)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982328385))
        column.GetValues.Add(SerialType.Integer8)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982252244))
        column.GetValues.Add(SerialType.Integer24)
        column.GetValues.Add(SerialType.Integer32)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982252193))
        column.GetValues.Add(SerialType.Integer8)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982252222))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(8)
        column.SetMaxValue(1048569)
        AddColumn(column)
        column = New ColumnDefinition(True, StringResources2.GetString(-1982252172))
        column.GetValues.Add(SerialType.String)
        column.SetMinValue(38)
        column.SetMaxValue(38)
        AddColumn(column)
    End Sub

End Class
