''' <summary>
''' Declares a ten-column table schema, passing 1 and 4096 to TableSchema3 and then registering each
''' ColumnDefinition with AddColumn in the order written. Each column lists the serial types it
''' accepts, and text and blob columns also get bounds from SetMinValue and SetMaxValue. The _column
''' field is only a scratch reference reused for every definition.
''' </summary>
Friend NotInheritable Class BlobTableSchema3
    Inherits TableSchema3

    ''' <summary>
    ''' After construction this still refers to the last column added.
    ''' </summary>
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' Only this first column is marked default, and it accepts nothing but Null.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        _column = column
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' Text bounds of 4 to 134217721 make this the widest range in the schema.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(4L)
        _column.SetMaxValue(134217721L)
        AddColumn(_column)

        ' Unlike the previous column, this one also accepts Null, and its lower bound is 1.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252634))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' This column and the next share the Blob bounds 4 to 52; the next differs only in also
        ' allowing Null.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252593))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(4L)
        _column.SetMaxValue(52L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252554))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(4L)
        _column.SetMaxValue(52L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252784))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(7L)
        _column.SetMaxValue(1048569L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982252740))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' The last two columns are the only ones here constructed with False as the first
        ' argument, and the final one allows Constant0 but not Constant1.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982252728))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982252688))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)
    End Sub

End Class
