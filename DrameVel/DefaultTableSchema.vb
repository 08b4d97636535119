''' <summary>
''' Ten columns are added in fixed order. Each column's position is its index, as the 4, 6 and 7
''' markers show. Each list of serial types limits what that column may hold.
''' </summary>
Friend NotInheritable Class DefaultTableSchema
    Inherits TableSchema3
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(2, 4096)
        Me.BuildColumns()
    End Sub

    Private Sub BuildColumns()
        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302321))
        ' The first column is the default and accepts only Null.
        Me._column.SetDefault(True)
        Me._column.GetValues().Add(SerialType.Null)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0)
        Me._column.SetMaxValue(1048569)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        Me._column.GetValues().Add(SerialType.String)
        Me._column.SetMinValue(0)
        Me._column.SetMaxValue(134217721)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982323293))
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Integer16)
        ' Constant1 is accepted here alongside the two integer sizes.
        Me._column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302676)) '4
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer8)
        Me._column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982322814))
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer48)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302625)) '6
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer48)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302643)) '7
        Me._column.GetValues().Add(SerialType.Null)
        Me._column.GetValues().Add(SerialType.Integer48)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        Me._column.GetValues().Add(SerialType.String)
        ' This string column is bounded to exactly 12 at both ends.
        Me._column.SetMinValue(12)
        Me._column.SetMaxValue(12)
        Me.AddColumn(Me._column)

        Me._column = New ColumnDefinition(True, StringResources2.GetString(-1982302598))
        ' Only the constants 0 and 1 are allowed.
        Me._column.GetValues().Add(SerialType.Constant0)
        Me._column.GetValues().Add(SerialType.Constant1)
        Me.AddColumn(Me._column)

    End Sub

End Class
