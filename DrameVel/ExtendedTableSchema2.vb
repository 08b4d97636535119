''' <summary>
''' Declares a 17-column table schema: the base is built with 1 and 32768, sort key 3 is set, and
''' DefineColumns appends the columns in order. Each column gets a name from the string resources
''' and a Boolean flag, True for the first 11 and False for the last 6. It also gets the serial
''' types it accepts and, for strings, a minimum and maximum bound. The single _column field is
''' reused for each definition, so after construction it refers only to the last column. Three of
''' the names are shared with the field checks in MetadataWriterOperation.ReadFields.
''' </summary>
Friend NotInheritable Class ExtendedTableSchema2
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 32768)
        SetSortKey(3)
        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        ' The first column is marked default and accepts only Null; RecordTableSchema opens with
        ' the same column under the same name.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        _column = column
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' A required string bounded 10 to 134217721; the same name labels record field 2 in
        ' MetadataWriterOperation, where it is checked as a URI string.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(10L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        ' Unlike the column of the same name in IndexTableSchema2, this one also accepts Null and
        ' allows up to 1048569 rather than 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301712))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        ' Narrower than the column above, with no 16-bit integers.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301727))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Accepts Null and Constant1 but not Constant0.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302676))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301923))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Integers here are either 0 or a full 64-bit value, with no narrower width listed.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982301942))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        ' Min and max are both 12, fixing the string bound to a single value; the same name labels
        ' record field 1 in MetadataWriterOperation.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12L)
        _column.SetMaxValue(12L)
        AddColumn(_column)

        ' From here on the columns are built with False as the first argument.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301904))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Either 0 or a 48- or 64-bit integer.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301916))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' Same maximum as the fourth column, but a minimum of 1 instead of 0.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982328083))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301867))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(10L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982327733))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982301827))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)
    End Sub

End Class
