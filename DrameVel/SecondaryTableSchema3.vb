''' <summary>
''' Defines a column layout by passing 1 and 4096 to the TableSchema3 constructor and then running
''' Build, which creates each ColumnDefinition, lists its SerialType values and passes it to
''' AddColumn. The field m_tbNUM is reassigned for every column. Only the column that lists String
''' sets bounds, and this is the only schema here that lists Floating. Columns built with True all
''' come before the two built with False.
''' </summary>
Friend NotInheritable Class SecondaryTableSchema3

  Inherits TableSchema3

#Region "Constructeur"
  Public Sub New()
    MyBase.New(1, 4096)
    Build()
  End Sub
#End Region

#Region "Internal / Create"

  Private m_tbNUM As ColumnDefinition


  Private Sub Build()

    ' Same opening column as ArchiveTableSchema and PrimaryTableSchema.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
    m_tbNUM.SetDefault(True)
    m_tbNUM.GetValues().Add(SerialType.Null)
    AddColumn(m_tbNUM)

    ' Starts at Constant1, so Constant0 is not listed, and stops at Integer32 rather than going up
    ' to Integer64.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982252702))
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Integer16)
    m_tbNUM.GetValues().Add(SerialType.Integer24)
    m_tbNUM.GetValues().Add(SerialType.Integer32)
    AddColumn(m_tbNUM)

    ' Floating is the only listed type, and no bounds are set.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257659))
    m_tbNUM.GetValues().Add(SerialType.Floating)
    AddColumn(m_tbNUM)

    ' Null precedes String in this list, under bounds of 0 to 8185.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
    m_tbNUM.GetValues().Add(SerialType.Null)
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(8185)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257513))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257475))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257490))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    ' This column and the next repeat the second column's list with Null added in front; neither
    ' lists Constant0.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257456))
    m_tbNUM.GetValues().Add(SerialType.Null)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Integer16)
    m_tbNUM.GetValues().Add(SerialType.Integer24)
    m_tbNUM.GetValues().Add(SerialType.Integer32)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257466))
    m_tbNUM.GetValues().Add(SerialType.Null)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Integer16)
    m_tbNUM.GetValues().Add(SerialType.Integer24)
    m_tbNUM.GetValues().Add(SerialType.Integer32)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982327322))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    ' Covers Constant0 through Integer32, the second column's list with Constant0 in front.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982257437))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Integer16)
    m_tbNUM.GetValues().Add(SerialType.Integer24)
    m_tbNUM.GetValues().Add(SerialType.Integer32)
    AddColumn(m_tbNUM)

    ' The two closing columns, both built with False, list Constant0, Constant1 and Integer8.
    m_tbNUM = New ColumnDefinition(False, StringResources2.GetString(-1982257646))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(False, StringResources2.GetString(-1982323234))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    AddColumn(m_tbNUM)

  End Sub


#End Region

End Class
