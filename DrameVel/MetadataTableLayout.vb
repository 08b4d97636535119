''' <summary>
''' Column layout of the metadata table
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class MetadataTableLayout
    Inherits TableSchema3

#Region "  Members  "

    ''' <summary>
    ''' Current column definition
    ''' </summary>
    ''' <remarks></remarks>
    Private m_column As ColumnDefinition

#End Region


#Region "  Constructor  "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The two values are passed to the base class as they stand. The column blocks below are
        ' added in call order, so that order is the column order the base receives.
        MyBase.New(9, 2048)
        ' Called before DefineColumns, so the base holds this key before any column has been
        ' added.
        SetSortKey(3)
        DefineColumns()
    End Sub

#End Region


#Region "  Methods  "

    ''' <summary>
    ''' Defines the table columns
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DefineColumns()

        ' Every block creates a new ColumnDefinition before AddColumn. m_column is reused only as
        ' a holder, so after construction it refers to the last column added.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(12L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        m_column.GetValues().Add(SerialType.Blob)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(1536L)
        AddColumn(m_column)

        ' Both the max and the min value are 0 here, unlike the other string columns, which pair 0
        ' or a small max with a min of 8185.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(0L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(8L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        ' Integer and constant columns set no max or min value; only the allowed serial types are
        ' listed.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer32)
        m_column.GetValues().Add(SerialType.Integer64)
        m_column.GetValues().Add(SerialType.Constant0)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)

        ' From here on, some integer columns also list Null among their allowed serial types. The
        ' columns above do not.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)

        ' This is the only column in this layout that allows Integer16.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)

        ' A blob column that also allows Null, with its own max and min pair.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        m_column.GetValues().Add(SerialType.Blob)
        m_column.GetValues().Add(SerialType.Null)
        m_column.SetMinValue(28L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322352))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)

        ' The max and min are both 48, so this column is bounded to that single value.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327215))
        m_column.GetValues().Add(SerialType.Blob)
        m_column.SetMinValue(48L)
        m_column.SetMaxValue(48L)
        AddColumn(m_column)

        ' The max and min are both 16, so this string column is bounded to that single value.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327169))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(16L)
        m_column.SetMaxValue(16L)
        AddColumn(m_column)

        ' The same integer widths as the column defined at the Integer8, Integer32 and Integer64
        ' block above, with Null added.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer32)
        m_column.GetValues().Add(SerialType.Integer64)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322324))
        m_column.GetValues().Add(SerialType.String)
        m_column.GetValues().Add(SerialType.Null)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327048))
        m_column.GetValues().Add(SerialType.String)
        m_column.GetValues().Add(SerialType.Null)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327168))
        m_column.GetValues().Add(SerialType.String)
        m_column.GetValues().Add(SerialType.Null)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        ' Null is added first here, so the allowed values list holds Null ahead of the integer
        ' types.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327063))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327077))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327284))
        m_column.GetValues().Add(SerialType.Blob)
        m_column.GetValues().Add(SerialType.Null)
        m_column.SetMinValue(4L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        ' This is the first column created with False as its first argument. It is also the only
        ' one marked as default, and it allows only Null.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982320676))
        m_column.SetDefault(True)
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)

        ' This is the only column in this layout that allows Integer48. It also takes False as its
        ' first argument.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982327254))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Integer48)
        m_column.GetValues().Add(SerialType.Integer64)
        AddColumn(m_column)

    End Sub

#End Region

End Class
