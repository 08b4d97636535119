''' <summary>
''' Declares a 7-column table schema built with base values 1 and 32768, like ExtendedTableSchema2
''' but without a sort key set here. It opens with the same default Null-only column under the same
''' name, followed by two required strings and four integer columns, all created with True. The
''' shared _column field ends up referring to the last column.
''' </summary>
Friend NotInheritable Class RecordTableSchema
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 32768)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        _column = column
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' Minimum 6 here and 1 in the next column; both cap at 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327322))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(6L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' This column and the next accept the same set: Null, 0, 1 or an 8-bit integer.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300200))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300213))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        ' This column and the last accept Null, 0, or 8-, 32-, 48- or 64-bit integers, but not
        ' Constant1 or 16- and 24-bit widths.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300166))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982300179))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)
    End Sub

End Class
