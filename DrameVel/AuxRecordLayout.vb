''' <summary>
''' Builds a fixed six-column table schema. The constructor passes 2 and 2048 to the base and then
''' runs initialize. Each column gets a name from StringResources2 and the serial types it accepts,
''' and is configured before AddColumn is called. _common is reused as a scratch variable for every
''' column.
''' </summary>
Friend NotInheritable Class AuxRecordLayout
    Inherits TableSchema3
    ''' <summary>
    ''' Refers only to the column being built; after initialize it is left pointing at the last
    ''' column added.
    ''' </summary>
    Private _common As ColumnDefinition

    Public Sub New()
        MyBase.New(2, 2048)
        Initialize()
    End Sub

    Private Sub initialize()
        Me._common = New ColumnDefinition(True, StringResources2.GetString(-1982252905))
        ' Only the first column is marked as default, and it is the only one that accepts Null.
        Me._common.SetDefault(True)
        Me._common.GetValues().Add(SerialType.Null)
        Me.AddColumn(Me._common)
        Me._common = New ColumnDefinition(True, StringResources2.GetString(-1982328385))
        Me._common.GetValues().Add(SerialType.Integer8)
        Me.AddColumn(Me._common)
        Me._common = New ColumnDefinition(True, StringResources2.GetString(-1982252244))
        ' This column accepts either of two integer serial types.
        Me._common.GetValues().Add(SerialType.Integer24)
        Me._common.GetValues().Add(SerialType.Integer32)
        Me.AddColumn(Me._common)
        Me._common = New ColumnDefinition(True, StringResources2.GetString(-1982252193))
        Me._common.GetValues().Add(SerialType.Integer8)
        Me.AddColumn(Me._common)
        Me._common = New ColumnDefinition(True, StringResources2.GetString(-1982252222))
        Me._common.GetValues().Add(SerialType.String)
        ' Bounds are set to 8 and 1048569 on this string column.
        Me._common.SetMinValue(8)
        Me._common.SetMaxValue(1048569)
        Me.AddColumn(Me._common)
        Me._common = New ColumnDefinition(True, StringResources2.GetString(-1982252172))
        Me._common.GetValues().Add(SerialType.String)
        ' Minimum and maximum are both 19, so a single exact value is accepted.
        Me._common.SetMinValue(19)
        Me._common.SetMaxValue(19)
        Me.AddColumn(Me._common)
    End Sub

End Class
