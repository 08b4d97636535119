''' <summary>
''' Column layout for one table. Columns are added in the order declared, reusing a single _t.
''' </summary>
Friend NotInheritable Class SchemaTableBuilder
   Inherits TableSchema3

   Private _t As ColumnDefinition

   Sub New()
      MyBase.New(1, 4096)

      Me.create_T_DIRECTORY()
   End Sub

   Private Sub create_T_DIRECTORY()

      Me._t = New ColumnDefinition(True, "DIRECTORY")
      ' DIRECTORY must be a string of exactly 36, because min and max are equal.
      Me._t.GetValues().Add(SerialType.String)
      Me._t.SetMinValue(36L)
      Me._t.SetMaxValue(36L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives")
      Me._t.GetValues().Add(SerialType.Blob)
      Me._t.SetMinValue(57L)
      Me._t.SetMaxValue(8185L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_DIR")
      Me._t.GetValues().Add(SerialType.String)
      Me._t.SetMinValue(0L)
      Me._t.SetMaxValue(57L)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_DIR_IDX")
      ' The index columns accept only the constants 0 and 1.
      Me._t.GetValues().Add(SerialType.Constant0)
      Me._t.GetValues().Add(SerialType.Constant1)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "StorageHives_IDX")
      Me._t.GetValues().Add(SerialType.Constant0)
      Me._t.GetValues().Add(SerialType.Constant1)
      Me.AddColumn(Me._t)

      '
      Me._t = New ColumnDefinition(True, "TaskIdSequence")
      Me._t.GetValues().Add(SerialType.Integer32)
      Me._t.GetValues().Add(SerialType.Floating)
      Me.AddColumn(Me._t)

   End Sub
End Class
