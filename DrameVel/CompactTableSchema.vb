''' <summary>
''' Column layout of seven columns for one expected table, with no sort key set.
''' </summary>
Friend NotInheritable Class CompactTableSchema : Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252905))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' Only the constant 0 serial type is allowed, so any stored value of another type fails
        ' this column.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328385))
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252244))
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252193))
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252222))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(8L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        ' The two bounds are equal, which allows exactly one value of 19.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252172))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(19L)
        _column.SetMaxValue(19L)
        AddColumn(_column)

        ' Accepts Null or text, with bounds that apply to the text case.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252185))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(4L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)
    End Sub

End Class
