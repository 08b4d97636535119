''' <summary>
''' Column layout for a third table variant. Its first eighteen columns repeat
''' MetadataSchemaSecondary block for block.
''' </summary>
Friend NotInheritable Class MetadataSchemaTertiary
    Inherits TableSchema3

#Region " Fields "
    Private _column As ColumnDefinition
#End Region

    Public Sub New()

        MyBase.New(5, 2048)

        SetSortKey(3)

        DefineColumns()

    End Sub

    ''' <summary>
    ''' The field is reused for every block, so each definition must be complete before the next New
    ''' reassigns it.
    ''' </summary>
    Private Sub DefineColumns()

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

        ' Max and min are both 32, the same as in MetadataSchemaSecondary.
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

        ' Column -1982322352 is not in the other two schemas and sits between the shared
        ' -1982322400 and -1982322310 columns.
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322352))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer32)
        Me._column.GetValues().Add(SerialType.Integer64)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Null)
        AddColumn(Me._column)

        ' From here the first constructor argument is False; in MetadataSchemaSecondary the same
        ' -1982322324 column is True.
        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982322324))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        ' Same listed types and limits as -1982327048 in MetadataSchemaSecondary, which this
        ' schema does not define.
        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982327151))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982327168))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.SetMinValue(0L)
        Me._column.SetMaxValue(8185L)
        AddColumn(Me._column)

        ' Same listed types as -1982327063 and -1982327077 in MetadataSchemaSecondary; this schema
        ' has only one such trailing column.
        Me._column = New ColumnDefinition(False, StringResources2.GetString(-1982327113))
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        AddColumn(Me._column)

    End Sub

End Class
