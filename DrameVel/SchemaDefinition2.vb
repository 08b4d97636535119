''' <summary>
''' Defines a table schema entirely in its constructor: the base receives 3 and 4096, the sort key
''' is set to 5, and DefineColumns then adds twenty column definitions in the order written. Each
''' column lists the serial types it accepts, such as Integer64, String, Blob, Constant0 or
''' Constant1. The String-only columns and the String-or-Blob column get min 0 and max 8185, except
''' one String-only column whose min is 1. Only the String-or-Blob column calls SetEnabled(True),
''' only the first calls SetDefault(False), and only the last two are built with False. The reused
''' mColumn field holds just the last column afterwards.
''' </summary>
Friend NotInheritable Class SchemaDefinition2
    Inherits TableSchema3

    Private mColumn As ColumnDefinition

    Public Sub New()
        MyBase.New(3, 4096)

        SetSortKey(5)

        DefineColumns()
    End Sub

    Private Sub DefineColumns()
        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982323902))
        mColumn.SetDefault(False)
        mColumn.GetValues().Add(SerialType.Integer64)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324388))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetMinValue(0)
        mColumn.SetMaxValue(8185)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324354))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetMinValue(0)
        mColumn.SetMaxValue(8185)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetMinValue(0)
        mColumn.SetMaxValue(8185)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetMinValue(0)
        mColumn.SetMaxValue(8185)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324720))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetEnabled(True)
        mColumn.GetValues().Add(SerialType.Blob)
        mColumn.SetMinValue(0)
        mColumn.SetMaxValue(8185)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        mColumn.GetValues().Add(SerialType.String)
        mColumn.SetMinValue(1)
        mColumn.SetMaxValue(8185)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324598))
        mColumn.GetValues().Add(SerialType.Integer64)
        mColumn.GetValues().Add(SerialType.Constant0)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324458))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324474))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324520))
        mColumn.GetValues().Add(SerialType.Integer64)
        mColumn.GetValues().Add(SerialType.Constant0)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324530))
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Constant0)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324440))
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Constant0)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324509))
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Constant0)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324652))
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324667))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Integer8)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324631))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Integer8)
        mColumn.GetValues().Add(SerialType.Integer16)
        mColumn.GetValues().Add(SerialType.Integer24)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(True, StringResources2.GetString(-1982324325))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(False, StringResources2.GetString(-1982324337))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        AddColumn(mColumn)

        mColumn = New ColumnDefinition(False, StringResources2.GetString(-1982324311))
        mColumn.GetValues().Add(SerialType.Constant0)
        mColumn.GetValues().Add(SerialType.Constant1)
        mColumn.GetValues().Add(SerialType.Integer8)
        AddColumn(mColumn)
    End Sub
End Class
