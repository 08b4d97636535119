''' <summary>
''' Column layout of one table, used to recognise and recover its records from raw data. All columns
''' are added once, in the constructor.
''' </summary>
Friend NotInheritable Class TableLayoutBuilder
    Inherits TableSchema3

    Private dfm As ColumnDefinition

    Public Sub New()
        ' The base values and the sort key are set before any column is added.
        MyBase.New(7, 2048)

        Me.SetSortKey(3)
        Me.BuildColumns()
    End Sub

    ''' <summary>
    ''' Each block adds one column, so the sequence of blocks fixes the position each definition is
    ''' added at. Reordering, inserting or removing a block shifts every later column.
    ''' </summary>
    Private Sub BuildColumns()
        ' A new ColumnDefinition is created for each block. The field only holds the definition
        ' currently being filled in.
        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(12)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        ' This is the only column that accepts a blob but not a null. Its second limit is 1536,
        ' where most text columns use 8185.
        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        dfm.GetValues().Add(SerialType.Blob)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(1536)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(0)
        ' Both limits are zero here, unlike the other text columns.
        dfm.SetMaxValue(0)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(8)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        ' In the SQLite record format, 0 and 1 can be stored as body-less constants. A small flag
        ' column therefore has to list them alongside Integer8.
        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Integer32)
        dfm.GetValues().Add(SerialType.Integer64)
        dfm.GetValues().Add(SerialType.Constant0)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(dfm)

        ' Listing Null admits a stored NULL in this column. None of the earlier columns list it.
        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        dfm.GetValues().Add(SerialType.Null)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322410))
        dfm.GetValues().Add(SerialType.Blob)
        dfm.GetValues().Add(SerialType.Null)
        dfm.SetMinValue(4)
        dfm.SetMaxValue(1024)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Integer16)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        dfm.GetValues().Add(SerialType.Null)
        Me.AddColumn(dfm)

        ' Both limits are 32, so this text column is pinned to a single size.
        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982327265))
        dfm.GetValues().Add(SerialType.String)
        dfm.SetMinValue(32)
        dfm.SetMaxValue(32)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        dfm.GetValues().Add(SerialType.Blob)
        dfm.GetValues().Add(SerialType.Null)
        dfm.SetMinValue(28)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Integer32)
        dfm.GetValues().Add(SerialType.Integer64)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Null)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982322324))
        dfm.GetValues().Add(SerialType.String)
        dfm.GetValues().Add(SerialType.Null)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982327048))
        dfm.GetValues().Add(SerialType.String)
        dfm.GetValues().Add(SerialType.Null)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982327168))
        dfm.GetValues().Add(SerialType.String)
        dfm.GetValues().Add(SerialType.Null)
        dfm.SetMinValue(0)
        dfm.SetMaxValue(8185)
        Me.AddColumn(dfm)

        ' Here Null is added first, before the integer types.
        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982327063))
        dfm.GetValues().Add(SerialType.Null)
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(dfm)

        dfm = New ColumnDefinition(True, StringResources2.GetString(-1982327077))
        dfm.GetValues().Add(SerialType.Null)
        dfm.GetValues().Add(SerialType.Integer8)
        dfm.GetValues().Add(SerialType.Constant0)
        dfm.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(dfm)
    End Sub
End Class
