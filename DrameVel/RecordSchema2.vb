''' <summary>
''' A fixed seven-column record schema, with each column's accepted serial types set up when it is
''' constructed.
''' </summary>
Friend NotInheritable Class RecordSchema2
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()

        MyBase.New(1, 4096)

        SetSortKey(4)

        InitializeColumns()

    End Sub

    Private Sub InitializeColumns()

        ' _column is reused as a holder, but each New creates a separate definition, so columns
        ' already added keep their own value lists.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        _column = column
        ' The first column, the only default one, accepts only Null.
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327733))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMaxValue(4L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327685))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327700))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327396))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327412))
        ' The last column accepts only 48-bit integers.
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

    End Sub

End Class
