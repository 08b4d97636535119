''' <summary>
''' Declares a four-column table schema, passing 1 and 4096 to TableSchema3 and registering the
''' columns with AddColumn in the order written, with _column reused for each definition.
''' </summary>
Friend NotInheritable Class SchemaTableB
    Inherits TableSchema3

    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(1, 4096)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' The first two columns accept Integer8 through Integer24 or Constant1, but not Constant0.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321577))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321594))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        ' Both text columns take a minimum of 3 and a maximum of 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321547))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(3L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982321263))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(3L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)
    End Sub

End Class
