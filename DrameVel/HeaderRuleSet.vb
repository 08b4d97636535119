''' <summary>
''' Rule set for an eleven-column table. Each column lists the only serial types a candidate record
''' may use in that position.
''' </summary>
Friend NotInheritable Class HeaderRuleSet
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 32768)
        BuildColumns()
    End Sub

    Private Sub BuildColumns()
        ' The key column accepts only Null, so any other type in the first value rejects the
        ' record.
        Dim keyColumn As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        keyColumn.SetDefault(True)
        ' _column is reused for every column, and reassigning it leaves the definition already
        ' passed to AddColumn untouched.
        _column = keyColumn
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301797))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302720))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302657))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        ' This column and the next accept only Integer48, so a value stored in any other integer
        ' form fails the match.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301820))
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301772))
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

        ' Both bounds are 12, so only a value at exactly that bound passes.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12L)
        _column.SetMaxValue(12L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301735))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301752))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)
    End Sub
End Class
