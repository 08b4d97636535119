''' <summary>
''' Column layout for one expected table, made of 28 columns. The sort key is column index 3.
''' </summary>
Friend NotInheritable Class FullTableSchema : Inherits TableSchema3

    ''' <summary>
    ''' This field is reused for every column. Each setter call has to come after its own New and
    ''' before its AddColumn, or it changes the wrong column.
    ''' </summary>
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(11, 2048)
        SetSortKey(3)
        DefineColumns()
    End Sub

    ''' <summary>
    ''' Columns are added in a fixed sequence. Inserting or moving one changes the position of every
    ''' column after it.
    ''' </summary>
    Private Sub DefineColumns()
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        _column.GetValues().Add(SerialType.String)
        ' Text and blob columns carry SetMinValue and SetMaxValue bounds. The integer and flag
        ' columns below are limited only by their allowed serial types.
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
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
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
        ' This column has both bounds set to zero, unlike the other text columns.
        _column.SetMaxValue(0L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(12L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' This and the next three flag-style columns accept an 8-bit integer or the constants 0
        ' and 1. From the fourth one on, Null is accepted as well.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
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
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' This is the only column that also allows a 16-bit integer.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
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

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327284))
        _column.GetValues().Add(SerialType.Blob)
        _column.GetValues().Add(SerialType.Null)
        _column.SetMinValue(4L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' The only column marked default. It accepts only Null, as does the first column of
        ' CompactTableSchema.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        _column.SetDefault(True)
        _column.GetValues().Add(SerialType.Null)
        AddColumn(_column)

        ' Accepts Null, zero, or a 48- or 64-bit integer, but no smaller integer width.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982327185))
        _column.GetValues().Add(SerialType.Null)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' The last four columns pass False as the first constructor argument; all earlier columns
        ' pass True.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982327254))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Integer48)
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982326893))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(64L)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982326853))
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0L)
        _column.SetMaxValue(256L)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982326868))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(64L)
        AddColumn(_column)
    End Sub

End Class
