' Builds a fixed record layout of eighteen column definitions, each naming the serial types a
' stored value may take and, for string columns, a length range. The constructor passes three
' fixed arguments to the base class and then calls NutzDaten, which creates each ColumnDefinition,
' fills its allowed types and bounds, and hands it to AddColumn in a fixed sequence. Reordering,
' adding or removing a call changes the sequence of columns the base class receives, so any code
' that matches values to columns by position would shift with it.
Imports RENLAVO.Utilities

Friend NotInheritable Class ColumnSchema
    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused for every column while it is built; once construction finishes it
    ''' points to the last column added.
    ''' </summary>
    Private heapTable As ColumnDefinition

    Public Sub New()
        MyBase.New(8, 4096, 5)
        NutzDaten()
    End Sub

    Private Sub NutzDaten()
        ' The first column is the only one marked as default and the only one whose sole allowed
        ' type is Null.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        column.SetDefault(True)
        heapTable = column
        heapTable.GetValues().Add(SerialType.Null)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
        heapTable.GetValues().Add(SerialType.String)
        ' String columns all take a minimum of 0 and a per-column maximum (1048569, 255, 57, 8185
        ' or 45) as the range their values must fall in.
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(1048569L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(1048569L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(255L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320652))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(255L)
        AddColumn(heapTable)
        ' This column allows only a 64-bit integer and sets no range.
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        heapTable.GetValues().Add(SerialType.Integer64)
        AddColumn(heapTable)
        ' This column and the next accept every integer form from the constants 0 and 1 up to
        ' 64-bit, so any integer width matches.
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Constant1)
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Integer16)
        heapTable.GetValues().Add(SerialType.Integer24)
        heapTable.GetValues().Add(SerialType.Integer32)
        heapTable.GetValues().Add(SerialType.Integer48)
        heapTable.GetValues().Add(SerialType.Integer64)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320902))
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Constant1)
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Integer16)
        heapTable.GetValues().Add(SerialType.Integer24)
        heapTable.GetValues().Add(SerialType.Integer32)
        heapTable.GetValues().Add(SerialType.Integer48)
        heapTable.GetValues().Add(SerialType.Integer64)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320916))
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Constant1)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321128))
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Constant1)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321142))
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Constant1)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Integer64)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        heapTable.GetValues().Add(SerialType.Integer8)
        heapTable.GetValues().Add(SerialType.Constant0)
        heapTable.GetValues().Add(SerialType.Constant1)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321106))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(1048569L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(57L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(57L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982321055))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(8185L)
        AddColumn(heapTable)
        heapTable = New ColumnDefinition(True, StringResources2.GetString(-1982320704))
        heapTable.GetValues().Add(SerialType.String)
        heapTable.SetMinValue(0L)
        heapTable.SetMaxValue(45L)
        AddColumn(heapTable)
    End Sub
End Class
