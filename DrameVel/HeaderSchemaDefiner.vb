''' <summary>
''' Declares a second record layout of fourteen columns for TableSchema3. It uses the same 1 and
''' 4096 constructor arguments as FirstSchemaDefiner but sets no sort key. Most columns accept only
''' String with explicit bounds. Only the eleventh and fourteenth columns also list Null.
''' </summary>
Friend NotInheritable Class HeaderSchemaDefiner
    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused for each column; after construction it holds the last column added.
    ''' </summary>
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        PopulateTableDefinitions()
    End Sub

    Private Sub PopulateTableDefinitions()
        ' Minimum and maximum are both 36, so 36 is the single value inside the range.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36L)
        _column.SetMaxValue(36L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328151))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        ' This column and the next three share the upper bound 134217721. Only this one has a
        ' lower bound of 0; the others start at 1.
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328158))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        ' Uses the same resource key as FirstSchemaDefiner's third column, but with bounds 1 to
        ' 134217721 instead of 5 to 1048569, and without Null.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328119))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328122))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(57L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328083))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328289))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(57L)
        AddColumn(_column)

        ' Allows integer widths up to Integer24 plus the two constant types. No bounds are set on
        ' numeric columns.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328313))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328266))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' The only column here limited to Integer64, with no alternative type.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324085))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328284))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' As in FirstSchemaDefiner's trailing columns, this last column passes False to the
        ' ColumnDefinition constructor.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982328193))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)
    End Sub

End Class
