''' <summary>
''' Column rules for a table where every column passes True; several columns allow Null, and some
''' are bounded by length.
''' </summary>
Friend NotInheritable Class ColumnTableSchema2
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(15, 2048)
        ' The sort key is set before DefineColumns runs, so it is set while the schema still has
        ' no columns.
        SetSortKey(3)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        ' Blob bounds here are 0 and 1024, and the next blob column uses 1536, unlike the 8185
        ' used for most string columns.
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1024L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1536L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        ' Both bounds are 0 for this string column.
        _column.SetMaxValue(0L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(8L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        ' Integer8, 32 and 64 and the constant 0 are allowed, but not the constant 1 or Integer16
        ' and 24.
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
        ' Same types as the two columns above, plus Null.
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327284))
        ' Blob or Null is allowed, with the length bounds applying to the blob.
        _column.GetValues().Add(SerialType.Blob)
        _column.GetValues().Add(SerialType.Null)
        _column.SetMinValue(4L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        ' This is the only column in this schema that allows Integer16.
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        _column.GetValues().Add(SerialType.Blob)
        _column.GetValues().Add(SerialType.Null)
        _column.SetMinValue(28L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        ' Same integer set as the column with Integer32 and 64 above, plus Null.
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer32)
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322324))
        _column.GetValues().Add(SerialType.String)
        _column.GetValues().Add(SerialType.Null)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327048))
        _column.GetValues().Add(SerialType.String)
        _column.GetValues().Add(SerialType.Null)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327168))
        _column.GetValues().Add(SerialType.String)
        _column.GetValues().Add(SerialType.Null)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327063))
        ' Null, a one-byte integer, or either constant is allowed; the next column accepts the
        ' same set.
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327077))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)
    End Sub
End Class
