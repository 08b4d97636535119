''' <summary>
''' Builds a fixed schema of eleven columns, each listing the serial types its value may be stored
''' as and, for the text and blob columns, a minimum and maximum value. The constructor passes fixed
''' settings to TableSchema3 and then adds the columns one after another in a fixed order. A single
''' field is reused as the column under construction, so after construction mColumn refers only to
''' the last column added.
''' </summary>
Friend NotInheritable Class TableSchemaBuilder
    Inherits TableSchema3

    ''' <summary>
    ''' Reused as a scratch reference for each new column; only the last one remains after
    ''' CreateTables.
    ''' </summary>
    Private mColumn As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 4096)
        CreateTables()
    End Sub

    Private Sub CreateTables()
        ' Only this first column is marked as the default, and it accepts nothing but Null.
        Dim t As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        t.SetDefault(True)
        mColumn = t
        mColumn.GetValues().Add(SerialType.Null)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320718))
        mColumn.GetValues().Add(SerialType.String)
        ' Unlike the next text column, whose minimum is 0, this one has a minimum of 3; both share
        ' the same maximum.
        mColumn.SetMinValue(3L)
        mColumn.SetMaxValue(1048569L)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetMinValue(0L)
        mColumn.SetMaxValue(1048569L)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        mColumn.GetValues().Add(SerialType.Integer32)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
        ' This column and the next accept the constants 0 and 1 or any integer width from 8 to 64
        ' bits.
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Integer16)
        mColumn.GetValues().Add(SerialType.Integer24)
        mColumn.GetValues().Add(SerialType.Integer32)
        mColumn.GetValues().Add(SerialType.Integer48)
        mColumn.GetValues().Add(SerialType.Integer64)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320902))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Integer16)
        mColumn.GetValues().Add(SerialType.Integer24)
        mColumn.GetValues().Add(SerialType.Integer32)
        mColumn.GetValues().Add(SerialType.Integer48)
        mColumn.GetValues().Add(SerialType.Integer64)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320916))
        ' Accepts an 8-bit integer or the constants 0 and 1; the ninth column uses the same set.
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        mColumn.GetValues().Add(SerialType.Integer32)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
        ' Allows text or blob within 0 to 8185. The last column allows Null or blob with the same
        ' range.
        mColumn.GetValues().Add(SerialType.String)
        mColumn.GetValues().Add(SerialType.Blob)
        mColumn.SetMinValue(0L)
        mColumn.SetMaxValue(8185L)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982320754))
        mColumn.GetValues().Add(SerialType.Null)
        mColumn.GetValues().Add(SerialType.Blob)
        mColumn.SetMinValue(0L)
        mColumn.SetMaxValue(8185L)
        AddColumn(mColumn)
    End Sub

End Class
