''' <summary>
''' Rule set for a four-column table. Each column lists the only serial types a candidate record may
''' use in that position.
''' </summary>
Friend NotInheritable Class SchemaRuleSet
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        BuildColumns()
    End Sub

    Private Sub BuildColumns()
        ' The key column accepts only Null, so a record whose first value is anything else fails
        ' this rule.
        Dim keyColumn As New ColumnDefinition(True, StringResources2.GetString(-1982302321))
        keyColumn.SetDefault(True)
        _column = keyColumn
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302833))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(3L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322814))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323293))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)
    End Sub
End Class
