''' <summary>
''' Rule set for a fifteen-column table. Each column lists the only serial types a candidate record
''' may use in that position.
''' </summary>
Friend NotInheritable Class ColumnRuleSet
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(7, 32768, 6)
        SetSortKey(8)
        BuildColumns()
    End Sub

    Private Sub BuildColumns()
        ' The key column accepts only Null, so a record whose first value is anything else is
        ' rejected.
        Dim keyColumn As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        keyColumn.SetDefault(True)
        _column = keyColumn
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300621))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327437))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' The bounds match the four string columns above, except that the first bound is 1 rather
        ' than 0.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300486))
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

        ' This column and the next accept only Integer64, so a value stored in a shorter integer
        ' form fails the match.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300503))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300435))
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300454))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300469))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300662))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' This is the only column after the key that also allows Null; every other one must hold a
        ' typed value.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300584))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300549))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Only the two constant types are allowed, so unlike the columns above this one rejects
        ' Integer8.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300565))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)
    End Sub
End Class
