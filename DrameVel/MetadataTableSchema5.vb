''' <summary>
''' Column rules for one table: each column lists the serial types it accepts, and some columns also
''' carry length bounds.
''' </summary>
Friend NotInheritable Class MetadataTableSchema5
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 32768)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        ' The first column is the default one and accepts only Null.
        column.SetDefault(True)
        _column = column
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
        ' No Null is allowed here, only a one-byte integer or the constant 1.
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301797))
        ' Null and constant 1 are allowed, but constant 0 is not; the next column allows the
        ' reverse.
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302720))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302657))
        ' Integer24 is not allowed here, unlike the two columns above.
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

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321577))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301806))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(0L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301820))
        ' Only Null or an 8-byte integer is allowed; smaller integer encodings fail this column.
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301772))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        ' No Null is allowed, and both length bounds are 12, so only strings of exactly that
        ' length fit.
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12L)
        _column.SetMaxValue(12L)
        AddColumn(_column)

        ' The last two columns pass False as the first constructor argument, unlike every other
        ' column in this schema.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301735))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301752))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)
    End Sub
End Class
