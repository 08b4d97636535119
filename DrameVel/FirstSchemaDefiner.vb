''' <summary>
''' Describes the expected layout of a record as an ordered list of column definitions. Each
''' definition lists the serial types a value may take, and some also carry a minimum and maximum
''' bound. The constructor passes 1 and 4096 to TableSchema3 and sets the sort key to 4 before any
''' columns exist. It then adds sixteen columns in a fixed sequence.
''' </summary>
Friend NotInheritable Class FirstSchemaDefiner
    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused while each column is built. After construction it just points at
    ''' the last column added.
    ''' </summary>
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        SetSortKey(4)
        PopulateTableDefinitions()
    End Sub

    Private Sub PopulateTableDefinitions()
        ' This is the only column marked with SetDefault, and it accepts nothing but Null.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302321))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        ' Besides Null and String, this column sets bounds of 0 to 1024. Later string columns here
        ' use other bounds, such as 5 to 1048569 and 1 to 16383.
        _column.SetMinValue(0L)
        _column.SetMaxValue(1024L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(5L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302720))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302657))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328266))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(512L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982328083))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(16383L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982326868))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(2L)
        _column.SetMaxValue(256L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302676))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        ' This column and the next accept Integer48 as their single type.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302625))
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302643))
        _column.GetValues().Add(SerialType.Integer48)
        AddColumn(_column)

        ' Unlike the other string columns here, Null is not listed, so String with bounds 4 to 12
        ' is the only choice.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(4L)
        _column.SetMaxValue(12L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982302598))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' The last two columns pass False as the first constructor argument, while every earlier
        ' column passes True.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982302616))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982302307))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        AddColumn(_column)
    End Sub

End Class
