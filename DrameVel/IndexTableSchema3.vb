''' <summary>
''' Defines a column layout by passing 2 and 4096 to the TableSchema3 constructor, setting a sort
''' key of 5, and then running Build. Build creates, configures and adds each ColumnDefinition in
''' sequence through the reused field m_tbDOC. Columns built with True all precede those built with
''' False. Bounds are set only on columns that list String or Blob, all with a cap of 8185.
''' </summary>
Friend NotInheritable Class IndexTableSchema3

  Inherits TableSchema3

#Region "Constructeur"
  Public Sub New()
    ' The first argument is 2, where the other schema classes pass 1.
    MyBase.New(2, 4096)
    ' Called before Build, so the sort key is set while no column has been added yet.
    SetSortKey(5)
    Build()
  End Sub
#End Region

#Region "Internal / Create"

  Private m_tbDOC As ColumnDefinition

  Private Sub Build()

    ' SetDefault(False) with Integer64, where the other three schemas open with a default column
    ' that lists only Null.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982323902))
    m_tbDOC.SetDefault(False)
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982323849))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    ' Same as the three string columns above, except that SetMinValue is 1 rather than 0.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(1)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    ' Integer64 with Constant0 but no smaller integer sizes; a later column repeats this exact
    ' list.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324598))
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324458))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324474))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324520))
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    AddColumn(m_tbDOC)

    ' This column and the next list Constant1 before Constant0, reversed from the pair above; the
    ' column after them places Integer8 between the two.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324530))
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324440))
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324509))
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    AddColumn(m_tbDOC)

    ' The only column here listing both String and Blob, bounded like the string columns at 0 to
    ' 8185.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324720))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.GetValues().Add(SerialType.Blob)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    ' Integer8, Constant0 and Constant1; this is the last column built with True.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982324652))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    ' Columns from here are built with False and alternate between Constant0, Constant1, Integer8
    ' and that same list extended with Integer16 and Integer24.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982324667))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982324631))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Integer16)
    m_tbDOC.GetValues().Add(SerialType.Integer24)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982324325))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982324337))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Integer16)
    m_tbDOC.GetValues().Add(SerialType.Integer24)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982324311))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    AddColumn(m_tbDOC)

  End Sub


#End Region

End Class
