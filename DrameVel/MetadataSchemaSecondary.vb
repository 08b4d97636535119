''' <summary>
''' Column layout for a second table variant. Every column is created with True, and unlike
''' MetadataSchemaPrimary the fourth column is a String.
''' </summary>
Friend NotInheritable Class MetadataSchemaSecondary
    Inherits TableSchema3

#Region " Declarations "
    Private _column As ColumnDefinition
#End Region

    Public Sub New()
        MyBase.New(4, 2048)

        SetSortKey(3)

        DefineColumns()
    End Sub

    ''' <summary>
    ''' The first eighteen blocks match MetadataSchemaTertiary block for block; a change to one of
    ''' them needs the same change there.
    ''' </summary>
    Private Sub DefineColumns()

        ' The field is reused for every block, so each definition must be complete before the next
        ' New reassigns it.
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

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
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

        ' These two columns are not in MetadataSchemaPrimary and come before the shared
        ' -1982322216 column, so the order from here differs from that schema.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322248))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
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

        ' Blob or Null with max 4 and min 1024, the same as in MetadataSchemaTertiary.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322410))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(4L)
        Me._column.SetMaxValue(1024L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer16)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        ' Max and min are both 32 here.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982327265))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(32L)
        Me._column.SetMaxValue(32L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        Me._column.GetValues().Add(SerialType.Blob)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(28L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        ' Same integer types as -1982322216, plus Null.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer32)
        Me._column.GetValues().Add(SerialType.Integer64)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        ' The last five columns stay True here, while MetadataSchemaTertiary marks its trailing
        ' columns False.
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

    End Sub

End Class
