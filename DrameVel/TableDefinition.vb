''' <summary>
''' Schema for carved rows. Column order here is the record's column order, so inserting or moving a
''' column shifts every later one.
''' </summary>
Friend NotInheritable Class TableDefinition
  Inherits TableSchema3

  Private _column As ColumnDefinition

  Public Sub New()
    MyBase.New(15, 4096, Nothing, 4)
    DefineColumns()
  End Sub

  Private Sub DefineColumns()
    ' Only the first column is marked default, and it accepts only the Null serial type.
    Dim element As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
    element.SetDefault(True)
    _column = element
    _column.GetValues().Add(SerialType.Null)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
    _column.GetValues().Add(SerialType.String)
    ' Equal minimum and maximum mean only a length of exactly 36 passes.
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
    ' This column accepts only a full 64-bit integer; narrower encodings fail it.
    _column.GetValues().Add(SerialType.Integer64)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
    ' Constant0 and Constant1 are SQLite's zero-length encodings of 0 and 1. Together with every
    ' integer width, any stored integer passes here.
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
    ' Only 0, 1 or an 8-bit value passes; wider integer encodings are rejected.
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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
    ' This is the only Blob column. A string stored here fails.
    _column.GetValues().Add(SerialType.Blob)
    _column.SetMinValue(0L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
    ' Here 0, 8-bit and 64-bit encodings pass, but 16- to 48-bit widths and the constant 1 do not.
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
    _column.GetValues().Add(SerialType.Integer8)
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

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320770))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(1048569L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320838))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(1048569L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320856))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(1048569L)
    AddColumn(_column)

    ' The string columns from here on use smaller length pairs than the 1048569 pair used above.
    ' Changing a pair changes which carved rows are accepted.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320888))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(57L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(57L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321638))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(10L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321055))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320704))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(45L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(255L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320652))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(255L)
    AddColumn(_column)

    ' This and the four columns after it pass False as the first constructor argument, unlike
    ' every column before them.
    _column = New ColumnDefinition(False, StringResources2.GetString(-1982321488))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer16)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    AddColumn(_column)

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982321500))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(255L)
    AddColumn(_column)

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982321451))
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer16)
    AddColumn(_column)

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982321468))
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    _column.GetValues().Add(SerialType.Integer8)
    AddColumn(_column)

    _column = New ColumnDefinition(False, StringResources2.GetString(-1982321432))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(1048569L)
    AddColumn(_column)
  End Sub
End Class
