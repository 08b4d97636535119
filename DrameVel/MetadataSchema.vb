' Defines a table schema as an ordered list of columns, each named from StringResources2 and
' limited to the serial types added to it. The constructor passes 4 and 4096 to the base, sets the
' sort key to 5 and then adds the columns. Each column's position therefore follows from the order
' of the AddColumn calls, and reordering them changes which column a key refers to.
Imports RENLAVO.Utilities

Friend NotInheritable Class MetadataSchema : Inherits TableSchema3

   ''' <summary>
   ''' Scratch reference reused for every column while it is configured; after construction it
   ''' points to the last column added.
   ''' </summary>
   Private _column As ColumnDefinition

   Public Sub New()
      MyBase.New(4, 4096)
      MyBase.SetSortKey(5)
      Me.DefineColumns()
   End Sub

   Private Sub DefineColumns()
      ' The first column accepts only Integer64, and it is the only column here whose default is
      ' changed, set to False.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982323902))
      _column.SetDefault(False)
      _column.GetValues().Add(SerialType.Integer64)
      MyBase.AddColumn(_column)

      ' String columns take a range of 0 to 8185 through SetMinValue and SetMaxValue; this column
      ' and the next three are set up identically.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982323849))
      _column.GetValues().Add(SerialType.String)
      _column.SetMinValue(0L)
      _column.SetMaxValue(8185L)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324691))
      _column.GetValues().Add(SerialType.String)
      _column.SetMinValue(0L)
      _column.SetMaxValue(8185L)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
      _column.GetValues().Add(SerialType.String)
      _column.SetMinValue(0L)
      _column.SetMaxValue(8185L)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
      _column.GetValues().Add(SerialType.String)
      _column.SetMinValue(0L)
      _column.SetMaxValue(8185L)
      MyBase.AddColumn(_column)

      ' Accepts String or Blob. It is the only column with SetEnabled(True), which is called
      ' between its two type additions.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324720))
      _column.GetValues().Add(SerialType.String)
      _column.SetEnabled(True)
      _column.GetValues().Add(SerialType.Blob)
      _column.SetMinValue(0L)
      _column.SetMaxValue(8185L)
      MyBase.AddColumn(_column)

      ' Same as the other string columns except that its range starts at 1 rather than 0.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
      _column.GetValues().Add(SerialType.String)
      _column.SetMinValue(1L)
      _column.SetMaxValue(8185L)
      MyBase.AddColumn(_column)

      ' Accepts either an Integer64 value or the Constant0 serial type.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324598))
      _column.GetValues().Add(SerialType.Integer64)
      _column.GetValues().Add(SerialType.Constant0)
      MyBase.AddColumn(_column)

      ' Accepts only the two constant types, Constant0 and Constant1. Several later columns use
      ' the same pair, some adding them in the reverse order.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324458))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324474))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324520))
      _column.GetValues().Add(SerialType.Integer64)
      _column.GetValues().Add(SerialType.Constant0)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324530))
      _column.GetValues().Add(SerialType.Constant1)
      _column.GetValues().Add(SerialType.Constant0)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324440))
      _column.GetValues().Add(SerialType.Constant1)
      _column.GetValues().Add(SerialType.Constant0)
      MyBase.AddColumn(_column)

      ' From here some columns also accept Integer8 alongside the constants, and each list keeps
      ' the order in which its types were added.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324509))
      _column.GetValues().Add(SerialType.Constant1)
      _column.GetValues().Add(SerialType.Integer8)
      _column.GetValues().Add(SerialType.Constant0)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324652))
      _column.GetValues().Add(SerialType.Integer8)
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324667))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      _column.GetValues().Add(SerialType.Integer8)
      MyBase.AddColumn(_column)

      ' The widest numeric set in the schema: Constant0 and Constant1 plus Integer8, Integer16 and
      ' Integer24.
      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324631))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      _column.GetValues().Add(SerialType.Integer8)
      _column.GetValues().Add(SerialType.Integer16)
      _column.GetValues().Add(SerialType.Integer24)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324325))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(True, StringResources2.GetString(-1982324272))
      _column.GetValues().Add(SerialType.Integer64)
      _column.GetValues().Add(SerialType.Constant0)
      MyBase.AddColumn(_column)

      ' The last two columns pass False as the first constructor argument, while every earlier
      ' column passes True.
      _column = New ColumnDefinition(False, StringResources2.GetString(-1982324337))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      MyBase.AddColumn(_column)

      _column = New ColumnDefinition(False, StringResources2.GetString(-1982324311))
      _column.GetValues().Add(SerialType.Constant0)
      _column.GetValues().Add(SerialType.Constant1)
      _column.GetValues().Add(SerialType.Integer8)
      MyBase.AddColumn(_column)
   End Sub

End Class
