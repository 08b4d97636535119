''' <summary>
''' Each column lists the serial types its values may have and, for strings and blobs, a size range.
''' Columns are added in record order, so inserting or moving one shifts every later position.
''' </summary>
Friend NotInheritable Class CatalogTableSchema
    Inherits TableSchema3

    Private m_column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 2048)
        SetSortKey(4)
        CreateColumns()
    End Sub

    Private Sub CreateColumns()
        ' A fixed-length string: minimum and maximum are both 36.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(36L)
        m_column.SetMaxValue(36L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982263015))
        m_column.GetValues().Add(SerialType.Blob)
        m_column.SetMinValue(50L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982263029))
        m_column.GetValues().Add(SerialType.Blob)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982326893))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(64L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982262980))
        m_column.GetValues().Add(SerialType.Integer64)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982262994))
        ' Accepts either Constant0, the serial type for integer zero with no body bytes, or a full
        ' 64-bit integer.
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Integer64)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982262960))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(36L)
        m_column.SetMaxValue(36L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982262920))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(36L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982262934))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(16L)
        Me.AddColumn(m_column)
    End Sub

End Class

''' <summary>
''' Same scheme as the table above. The first column allows only the Null serial type and is the one
''' column marked default.
''' </summary>
Friend NotInheritable Class SystemTableSchema
    Inherits TableSchema3

    Private m_column As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 4096)
        SetSortKey(3)
        CreateColumns()
    End Sub

    Private Sub CreateColumns()
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        Me.m_column = column
        m_column.GetValues().Add(SerialType.Null)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(134217721L)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(1048569L)
        Me.AddColumn(m_column)

        ' Integer widths stop at 24 bits, so only values from -8388608 to 8388607 match, besides
        ' the 0 and 1 constants.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982321768))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Integer24)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982321782))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        ' Integer8 or Integer64 but not the widths in between, so a value stored as Integer16 or
        ' Integer24 does not match.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982321732))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer64)
        m_column.GetValues().Add(SerialType.Constant0)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322535))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(134217721L)
        Me.AddColumn(m_column)
    End Sub
End Class
