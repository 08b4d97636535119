''' <summary>
''' Describes one record layout as a TableSchema3 by appending nineteen ColumnDefinitions after the
''' base constructor and SetSortKey(3). Each column takes its name from StringResources2, a True or
''' False first flag, the set of SerialType values it accepts and, for string-typed columns, a
''' minimum and maximum bound. The first twelve columns are created with True and the last seven
''' with False, and only the first is marked as default. The order of the AddColumn calls fixes the
''' order of the columns.
''' </summary>
Friend NotInheritable Class ExtendedSchema
    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused for each column in turn; after construction it points at the last
    ''' column added.
    ''' </summary>
    Private m_column As ColumnDefinition

    Public Sub New()
        MyBase.New(2, 32768)
        ' The sort key is set before any column exists, because InitializeColumns runs afterwards.
        Me.SetSortKey(3)
        Me.InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' The first column accepts only Null and is the only one flagged by SetDefault.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        m_column.SetDefault(True)
        m_column.GetValues().Add(SerialType.Null)
        Me.AddColumn(m_column)

        ' String is the only accepted type here, with bounds 10 to 134217721. A later nullable
        ' column uses the same bounds.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(10L)
        m_column.SetMaxValue(134217721L)
        Me.AddColumn(m_column)

        ' Null is allowed alongside String, and the bounds are 0 to 1048569.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(1048569L)
        Me.AddColumn(m_column)

        ' Same shape as the previous column but with a smaller upper bound of 8185.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982301712))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        ' Accepts the constant forms 0 and 1 as well as 8- and 16-bit integers, with no Null.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        Me.AddColumn(m_column)

        ' Like the previous column but without Integer16, so only Constant0, Constant1 or Integer8
        ' pass.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Integer8)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982301727))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        ' The widest small-integer set in this layout reaches Integer24 while still allowing both
        ' constants.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982301923))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Integer24)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        ' Allows Null, Integer64 or Constant0, but not Constant1.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982301942))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer64)
        m_column.GetValues().Add(SerialType.Constant0)
        Me.AddColumn(m_column)

        ' Minimum and maximum are both 12, leaving a single allowed value for the bound.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(12L)
        m_column.SetMaxValue(12L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982301904))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        ' Only Constant0 or the wide Integer48 and Integer64 forms are accepted, with no 8-, 16-
        ' or 24-bit form.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982301916))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Integer48)
        m_column.GetValues().Add(SerialType.Integer64)
        Me.AddColumn(m_column)

        ' From here on columns are built with False as the first argument. This one allows Null or
        ' String within 1 to 8185.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982328083))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(1L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982301867))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(10L)
        m_column.SetMaxValue(134217721L)
        Me.AddColumn(m_column)

        ' Constant1 is accepted here but Constant0 and Null are not.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982327733))
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Integer24)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982301827))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        ' Only the two constant forms are accepted, as in the last column of the layout.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982301843))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        ' Null, Constant0 and integers up to 24 bits are accepted, but not Constant1.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982306669))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Integer24)
        m_column.GetValues().Add(SerialType.Constant0)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982306684))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)
    End Sub

End Class
