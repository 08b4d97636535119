''' <summary>
''' Record layout for rows of the sqlite_master table. Each column lists the serial types accepted
''' in that position.
''' </summary>
Friend NotInheritable Class ProfileTemplate
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Sub New()
        MyBase.New(1, 32768)
        InitializeTableDefinitions()
    End Sub

    Private Sub InitializeTableDefinitions()

        ' The first column accepts only Null and is the only one marked as default.
        _column = New ColumnDefinition(True, "sqlite_master")
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' rootpage and type accept only text. A Null, integer or blob in these positions fails the
        ' column.
        _column = New ColumnDefinition(True, "rootpage")
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(4)
        _column.SetMaxValue(8185)
        AddColumn(_column)

        _column = New ColumnDefinition(True, "type")
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1)
        _column.SetMaxValue(57)
        AddColumn(_column)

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

        ' size and pageOn accept Null, the constant 0, or 1-, 4-, 6- or 8-byte integers. The
        ' constant 1 is not listed.
        _column = New ColumnDefinition(True, "size")
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' From here on, columns pass False as the first argument, where all earlier ones pass
        ' True.
        _column = New ColumnDefinition(False, "pageOn")
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982300642))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982300398))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)
    End Sub

End Class
