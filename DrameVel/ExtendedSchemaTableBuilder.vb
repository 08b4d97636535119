''' <summary>
''' The sort key is set before any columns are added.
''' </summary>
Friend NotInheritable Class ExtendedSchemaTableBuilder
   Inherits TableSchema3

   Private _t As ColumnDefinition

   Sub New()
      MyBase.New(1, 4096)

      Me.SetSortKey(5)
      Me.create_T_DIRECTORY()
   End Sub

   Private Sub create_T_DIRECTORY()
      Me._t = New ColumnDefinition(True, "Root")
      ' Root is the default column and accepts only Null.
      Me._t.SetDefault(True)
      Me._t.GetValues().Add(SerialType.Null)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives")
      Me._t.GetValues().Add(SerialType.Null)
      Me._t.GetValues().Add(SerialType.String)
      ' StorageHives is either Null or a string of exactly 12.
      Me._t.SetMinValue(12L)
      Me._t.SetMaxValue(12L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_DIR")
      Me._t.GetValues().Add(SerialType.String)
      Me._t.SetMinValue(0L)
      Me._t.SetMaxValue(8185L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_DIR_IDX")
      Me._t.GetValues().Add(SerialType.String)
      Me._t.SetMinValue(5L)
      Me._t.SetMaxValue(8185L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_FIL")
      Me._t.GetValues().Add(SerialType.String)
      Me._t.SetMinValue(5L)
      Me._t.SetMaxValue(1048569L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_FIL_IDX")
      Me._t.GetValues().Add(SerialType.Null)
      Me._t.GetValues().Add(SerialType.String)
      Me._t.SetMinValue(0L)
      Me._t.SetMaxValue(8185L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "TaskIdSequence")
      ' TaskIdSequence accepts the constant 0 or a 48-bit integer.
      Me._t.GetValues().Add(SerialType.Constant0)
      Me._t.GetValues().Add(SerialType.Integer48)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "TaskSchedules")
      Me._t.GetValues().Add(SerialType.Constant0)
      Me._t.GetValues().Add(SerialType.Constant1) ' Size is variat, we don't set a FLEXSIZE
      ' TaskSchedules also accepts 8-bit and 16-bit integers, on top of the constants 0 and 1.
      Me._t.GetValues().Add(SerialType.Integer8)
      Me._t.GetValues().Add(SerialType.Integer16)
      Me.AddColumn(Me._t)
   End Sub
End Class
