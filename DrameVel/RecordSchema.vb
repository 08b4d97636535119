''' <summary>
''' Describes a fixed fourteen-column table layout for the table schema base class. Each column
''' names the serial types its values may take, and string columns also get a min and max bound.
''' Columns are added in order, so a column's position here is its position in the schema.
''' </summary>
Friend NotInheritable Class RecordSchema
    Inherits TableSchema3

    ''' <summary>
    ''' This one reference is reused for each column while that column is set up. After construction
    ''' it points to the last column added.
    ''' </summary>
    Private o_TableDefinition As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 32768)
        AddTableDefinitions()
    End Sub

    Private Sub AddTableDefinitions()

        ' The first column is marked as the default and accepts only Null.
        Dim tableDefinition As ColumnDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        tableDefinition.SetDefault(True)
        o_TableDefinition = tableDefinition
        o_TableDefinition.GetValues().Add(SerialType.Null)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982306498))
        o_TableDefinition.GetValues().Add(SerialType.String)
        ' String columns here are bounded from 0 to 8185 by their min and max. The following
        ' string columns repeat the same bounds.
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        ' Unlike the previous column, this one also accepts Null, so its value may be missing.
        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302740))
        o_TableDefinition.GetValues().Add(SerialType.Null)
        o_TableDefinition.GetValues().Add(SerialType.String)
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982306513))
        o_TableDefinition.GetValues().Add(SerialType.Null)
        o_TableDefinition.GetValues().Add(SerialType.String)
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302971))
        o_TableDefinition.GetValues().Add(SerialType.String)
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302935))
        o_TableDefinition.GetValues().Add(SerialType.String)
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982306477))
        o_TableDefinition.GetValues().Add(SerialType.String)
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982306437))
        o_TableDefinition.GetValues().Add(SerialType.String)
        o_TableDefinition.SetMinValue(0L)
        o_TableDefinition.SetMaxValue(8185L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        o_TableDefinition.GetValues().Add(SerialType.String)
        ' Min and max are both 38, so the allowed range collapses to the single value 38.
        o_TableDefinition.SetMinValue(38L)
        o_TableDefinition.SetMaxValue(38L)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982306461))
        ' Accepts an 8-bit integer or the constant serial types 0 and 1, so a flag stored as a
        ' constant still matches.
        o_TableDefinition.GetValues().Add(SerialType.Integer8)
        o_TableDefinition.GetValues().Add(SerialType.Constant0)
        o_TableDefinition.GetValues().Add(SerialType.Constant1)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302899))
        ' Accepts only a 48-bit integer. The next column also allows constant 0.
        o_TableDefinition.GetValues().Add(SerialType.Integer48)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302849))
        o_TableDefinition.GetValues().Add(SerialType.Integer48)
        o_TableDefinition.GetValues().Add(SerialType.Constant0)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302880))
        o_TableDefinition.GetValues().Add(SerialType.Integer48)
        MyBase.AddColumn(o_TableDefinition)

        o_TableDefinition = New ColumnDefinition(True, StringResources2.GetString(-1982302883))
        ' The last column takes 8-bit or 16-bit integers, or the constants 0 and 1.
        o_TableDefinition.GetValues().Add(SerialType.Integer8)
        o_TableDefinition.GetValues().Add(SerialType.Integer16)
        o_TableDefinition.GetValues().Add(SerialType.Constant0)
        o_TableDefinition.GetValues().Add(SerialType.Constant1)
        MyBase.AddColumn(o_TableDefinition)

    End Sub

End Class
