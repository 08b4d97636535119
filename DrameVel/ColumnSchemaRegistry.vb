''' <summary>
''' Schema for one table layout. Each column lists the SQLite serial types a recovered value may
''' use, and columns are registered in the order built here.
''' </summary>
Friend NotInheritable Class ColumnSchemaRegistry
  Inherits TableSchema3

  Private _column As ColumnDefinition

  Public Sub New()

    MyBase.New(1, 4096)

    Call Me.InitTables()

  End Sub

  ''' <summary>
  ''' _column is only a scratch reference. Each block assigns a new definition before AddColumn, so
  ''' no two columns share an instance.
  ''' </summary>
  Private Sub InitTables()

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
    ' Only this first column is marked default, and Null is its one allowed type.
    _column.SetDefault(True)
    _column.GetValues().Add(SerialType.Null)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327322))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(2L)
    _column.SetMaxValue(8185L)
    AddColumn(_column)

    ' Integer columns also list Constant0 and Constant1, because those serial types carry the
    ' values 0 and 1 with no stored bytes.
    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327531))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
    _column.GetValues().Add(SerialType.String)
    _column.SetMinValue(0L)
    _column.SetMaxValue(64L)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327538))
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer16)
    _column.GetValues().Add(SerialType.Integer24)
    _column.GetValues().Add(SerialType.Integer32)
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327490))
    _column.GetValues().Add(SerialType.Integer64)
    _column.GetValues().Add(SerialType.Constant0)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982320704))
    _column.GetValues().Add(SerialType.Integer64)
    _column.GetValues().Add(SerialType.Constant0)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327518))
    _column.GetValues().Add(SerialType.Integer64)
    AddColumn(_column)

    _column = New ColumnDefinition(True, StringResources2.GetString(-1982327467))
    _column.GetValues().Add(SerialType.Constant0)
    _column.GetValues().Add(SerialType.Constant1)
    _column.GetValues().Add(SerialType.Integer8)
    _column.GetValues().Add(SerialType.Integer16)
    AddColumn(_column)

  End Sub

End Class
