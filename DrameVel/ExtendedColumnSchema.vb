''' <summary>
''' Wider layout on the same base as ColumnSchemaRegistry, built with a third constructor argument.
''' Columns are registered in the order built here.
''' </summary>
Friend NotInheritable Class ExtendedColumnSchema
  Inherits TableSchema3

  Private _column As ColumnDefinition

  Public Sub New()

    MyBase.New(12, 4096, 4)

    Call Me.InitTables()

  End Sub

  Private Sub InitTables()

    ' Uses the same name resource and Null-only default as the first column of
    ' ColumnSchemaRegistry.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
    _column.SetDefault(True)
    _column.GetValues().Add(SerialType.Null)
    AddColumn(_column)

    ' Both bounds are 36 here. The other string columns in this layout set the maximum to 0.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(36L)
    _column.SetMaxValue(36L)
    AddColumn(_column)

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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
    _column.GetValues().Add(SerialType.Integer64)
    AddColumn(_column)

    ' Accepts every integer width listed in this file, from the two constants through Integer64.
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

    ' This is the only Blob column in this layout.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
    _column.GetValues().Add(SerialType.Blob)
    _column.SetMinValue(0L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    ' Allows Integer8 and Integer64 but not the widths between them, so a value stored as
    ' Integer16 to Integer48 does not match this column.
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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982324085))
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Integer64)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320818))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    AddColumn(_column)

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

    ' This is the only column here with SetEnabled(True).
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320770))
    _column.GetValues().Add(SerialType.String)
    _column.SetEnabled(True)
    _column.SetMinValue(0L)
    _column.SetMaxValue(10L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320838))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(1048569L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320856))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    ' Both bounds are 0 on this string column.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320888))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(0L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(57L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321055))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(70L)
    AddColumn(_column)

    ' An integer column in ColumnSchemaRegistry uses the same name resource, but this one accepts
    ' only String. Whether a value matches depends on the layout, not on the name.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320704))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(45L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(80L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320652))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(80L)
    AddColumn(_column)

    ' This is the only column built with False as the first constructor argument.
    _column = New ColumnDefinition(False, StringResources2.GetString(-1982321638))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(80L)
    AddColumn(_column)

  End Sub

End Class
