''' <summary>
''' Declares a table schema of 28 columns, passing 11, 4096 and 4 to TableSchema3 before
''' InitializeColumns registers each ColumnDefinition in the order written. Every column is
''' constructed with True as its first argument and lists the serial types it accepts, and text and
''' blob columns also get bounds through SetMinValue and SetMaxValue. The _column field is reused as
''' a scratch reference for each definition in turn.
''' </summary>
Friend NotInheritable Class NameTableSchema
    Inherits TableSchema3

    ''' <summary>
    ''' After construction this still refers to the last column added.
    ''' </summary>
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(11, 4096, 4)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' The first column alone is marked default and accepts only Null; it uses the same name
        ' resource as the first column of BlobTableSchema3.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        _column = column
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' Minimum and maximum are both 36, so only one value is allowed.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36L)
        _column.SetMaxValue(36L)
        AddColumn(_column)

        ' This column and the next accept text bounded 0 to 1048569, and Null is not among their
        ' accepted types.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        ' Accepts only Integer64, the only column in this schema restricted to a single integer
        ' type.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' This column and the next accept every integer type listed, from Constant0 through
        ' Integer64.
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

        ' Columns 8 to 10 accept Integer8 or the constants 0 and 1, and the same set appears again
        ' for columns 13 and 17.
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

        ' This is the only Blob column here, with bounds 0 to 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' Accepts Integer8, Constant0 or Integer64, but not Constant1, Integer16, Integer24,
        ' Integer32 or Integer48.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Accepts Constant0 and Integer8 through Integer24, but not Constant1.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321507))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        ' Column 15 shares the 0 to 1048569 text bounds of columns 3 and 4.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321521))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        ' Accepts either Constant0 or Integer64, with none of the types in between.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324085))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320818))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Columns 18 to 21 share the 0 to 1048569 text bounds, and column 22 narrows the maximum
        ' to 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321106))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320815))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320838))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320856))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320888))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' Columns 23 and 24 cap text at 57, column 25 at 8185 and column 26 at 45.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(57L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(57L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321055))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320704))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(45L)
        AddColumn(_column)

        ' The last two columns share the bounds 0 to 255.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(255L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320652))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(255L)
        AddColumn(_column)
    End Sub

End Class
