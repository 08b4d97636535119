Friend NotInheritable Class BlobTableSchema4
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        ' Both bounds are 36, so only strings of exactly that length pass, and Null is not
        ' accepted.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982253034))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36L)
        _column.SetMaxValue(36L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252874))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(57L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252924))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36L)
        _column.SetMaxValue(36L)
        AddColumn(_column)

        ' Uses the same name key as the fifth column of MetadataTableSchema5, but here it must be
        ' a Blob.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302657))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(57L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' Uses the same name key as the URI field that ExtendedLogTask reads into key 3.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982253049))
        ' Only the constants 0 or 1 fit, so stored integer encodings fail this column.
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982253009))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252961))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        ' Only this last column passes False and allows Null; when present, it must be exactly 36
        ' long.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982252937))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(36L)
        _column.SetMaxValue(36L)
        AddColumn(_column)
    End Sub
End Class
