''' <summary>
''' Expected column layout for one recovered table. Each block names a column and lists its serial
''' types; only String and Blob columns get max and min values, integer and constant columns get
''' none.
''' </summary>
Friend NotInheritable Class MetadataSchemaPrimary
    Inherits TableSchema3

#Region " Fields "
    Private _column As ColumnDefinition
#End Region

    Public Sub New()
        MyBase.New(12, 2048)

        SetSortKey(3)

        DefineColumns()
    End Sub

    ''' <summary>
    ''' Columns are added in the order written, and every True column comes before the first False
    ''' one; the last six columns are the False group.
    ''' </summary>
    Private Sub DefineColumns()

        ' The same field is reused for every block, so each definition has to be complete before
        ' the next New reassigns it. The first eight name keys match MetadataSchemaSecondary and
        ' MetadataSchemaTertiary.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(12L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        ' Unlike the other two schemas, this column is a Blob with min value 1024, where they have
        ' a String with 8185.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(1024L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(1536L)
        AddColumn(Me._column)

        ' The only column in this schema with both max and min at zero.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(0L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(8L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer32)
        Me._column.GetValues().Add(SerialType.Integer64)
        Me._column.GetValues().Add(SerialType.Constant0)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer16)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(28L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322324))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327048))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327168))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327063))
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327077))
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327284))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(4L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        ' The only column here marked with SetDefault, and Null is its sole listed type.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        Me._column.SetDefault(True)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        ' Integer8 and Integer32 are not listed here, unlike the other integer columns; this one
        ' takes Constant0, Integer48 or Integer64.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327254))
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Integer48)
        Me._column.GetValues().Add(SerialType.Integer64)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982326823))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(4L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982326848))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer32)
        Me._column.GetValues().Add(SerialType.Integer64)
        Me._column.GetValues().Add(SerialType.Constant0)
        AddColumn(Me._column)

        ' From here on the first constructor argument is False.
        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982326801))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982327024))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982327038))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer32)
        Me._column.GetValues().Add(SerialType.Integer64)
        Me._column.GetValues().Add(SerialType.Constant0)
        AddColumn(Me._column)

        ' Only the constants 0 and 1 are listed; Integer8 is missing here, though every earlier
        ' 0/1 column lists it.
        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982326986))
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982326963))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982326921))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

    End Sub
End Class
