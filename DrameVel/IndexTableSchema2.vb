''' <summary>
''' Declares an 11-column table schema built on base values 2 and 4096, with every column created
''' with True and no sort key set here. It follows the pattern of the other TableSchema3 subclasses:
''' a default Null-only first column, then columns limited to listed serial types and, for strings,
''' min and max bounds. The shared _column field ends up referring to the last column.
''' </summary>
Friend NotInheritable Class IndexTableSchema2
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(2, 4096)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982323749))
        column.SetDefault(True)
        _column = column
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' Only a 64-bit integer is accepted, with no Null or constant forms; the fourth column has
        ' the same rule.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323337))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' 16-, 24- or 32-bit integers only, with neither constants nor 8-bit values.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324069))
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Integer32)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324085))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324048))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        ' This column and the next are required strings bounded 1 to 57.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324198))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(57L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324221))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(57L)
        AddColumn(_column)

        ' Minimum 6 here and in the next column, with different maxima.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324173))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(6L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324190))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(6L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' Shares its name with ExtendedTableSchema2's third column but rejects Null and caps at
        ' 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324146))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)
    End Sub

End Class
