''' <summary>
''' Defines another TableSchema3 layout in the same way as ExtendedSchema. The base constructor
''' takes 3, 32768 and 8, the sort key is 7, and InitializeColumns then appends thirteen columns,
''' each created with True, in a fixed order.
''' </summary>
Friend NotInheritable Class FileHeaderSchema
    Inherits TableSchema3

    Private m_column As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 32768, 8)
        Me.SetSortKey(7)
        Me.InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' This first column repeats the first column of ExtendedSchema: the same name key, flagged
        ' as default, accepting only Null.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        m_column.SetDefault(True)
        m_column.GetValues().Add(SerialType.Null)
        Me.AddColumn(m_column)

        ' Required String with a minimum bound of 3, like the seventh column, while the fifth and
        ' sixth columns allow 0.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300422))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(3L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        ' Two consecutive columns accept Integer8 or either constant, with no Null.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300642))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300662))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        ' Unlike the string columns bounded below by 3 or 1, this one and the next accept a
        ' minimum of 0.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982327437))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(3L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        ' String with bounds 1 to 8185.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(1L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        ' Only the 32- and 48-bit integer forms are accepted; there is no constant, Null or
        ' smaller width.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300486))
        m_column.GetValues().Add(SerialType.Integer32)
        m_column.GetValues().Add(SerialType.Integer48)
        Me.AddColumn(m_column)

        ' This column and the next accept exactly Integer64, with no constant or Null alternative.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300503))
        m_column.GetValues().Add(SerialType.Integer64)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300435))
        m_column.GetValues().Add(SerialType.Integer64)
        Me.AddColumn(m_column)

        ' The last two columns repeat the Integer8-or-constant set of the third and fourth
        ' columns.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300454))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982300469))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)
    End Sub

End Class
