''' <summary>
''' Defines a column layout by passing 1 and 4096 to the TableSchema3 constructor and then running
''' Build. Build creates each ColumnDefinition, lists its SerialType values, sets both bounds on
''' every column that lists String or Blob, and passes it to AddColumn. Every column is constructed
''' with True. The field m_tbNUM is reassigned for each column and, once construction ends, refers
''' to the last one added. All but two of its keys also occur in ArchiveTableSchema, often with
''' different types or caps.
''' </summary>
Friend NotInheritable Class PrimaryTableSchema

  Inherits TableSchema3

#Region "Constructeur"
  Public Sub New()
    ' Two arguments only; ArchiveTableSchema passes the same 1 and 4096 plus a third value, 3.
    MyBase.New(1, 4096)
    Build()
  End Sub
#End Region

#Region "Internal / Create"

  Private m_tbNUM As ColumnDefinition


  Private Sub Build()

    ' The opening column matches ArchiveTableSchema and SecondaryTableSchema3: same key,
    ' SetDefault(True), and only Null listed.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
    m_tbNUM.SetDefault(True)
    m_tbNUM.GetValues().Add(SerialType.Null)
    AddColumn(m_tbNUM)

    ' Both of these string columns call SetMinValue(3), where ArchiveTableSchema gives the same
    ' keys 0.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(3)
    m_tbNUM.SetMaxValue(1048569)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(3)
    m_tbNUM.SetMaxValue(1048569)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
    m_tbNUM.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbNUM)

    ' Integer64 only for this key; ArchiveTableSchema lists Integer8, Constant0 and Integer64 for
    ' it and adds it later, after three of its Integer8 columns.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
    m_tbNUM.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Integer16)
    m_tbNUM.GetValues().Add(SerialType.Integer24)
    m_tbNUM.GetValues().Add(SerialType.Integer32)
    m_tbNUM.GetValues().Add(SerialType.Integer48)
    m_tbNUM.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320902))
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Integer16)
    m_tbNUM.GetValues().Add(SerialType.Integer24)
    m_tbNUM.GetValues().Add(SerialType.Integer32)
    m_tbNUM.GetValues().Add(SerialType.Integer48)
    m_tbNUM.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320916))
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321128))
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321142))
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    ' Same cap of 1048569 as ArchiveTableSchema for this key, but there it is built with False.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321106))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(1048569)
    AddColumn(m_tbNUM)

    ' This key and the next are capped at 127, the following one at 255 and the one after at 8185;
    ' ArchiveTableSchema caps the same keys at 57, 57, 80 and 70.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(127)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(127)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(255)
    AddColumn(m_tbNUM)

    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982321055))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(8185)
    AddColumn(m_tbNUM)

    ' This key occurs in no other schema class here.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320742))
    m_tbNUM.GetValues().Add(SerialType.Integer8)
    m_tbNUM.GetValues().Add(SerialType.Constant0)
    m_tbNUM.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbNUM)

    ' Lists String and Blob under one cap of 8185, where ArchiveTableSchema lists only Blob for
    ' the same key.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
    m_tbNUM.GetValues().Add(SerialType.String)
    m_tbNUM.GetValues().Add(SerialType.Blob)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(8185)
    AddColumn(m_tbNUM)

    ' Lists Null next to Blob and still sets bounds of 0 and 8185; no other column in this schema
    ' combines Null with a second type.
    m_tbNUM = New ColumnDefinition(True, StringResources2.GetString(-1982320754))
    m_tbNUM.GetValues().Add(SerialType.Null)
    m_tbNUM.GetValues().Add(SerialType.Blob)
    m_tbNUM.SetMinValue(0)
    m_tbNUM.SetMaxValue(8185)
    AddColumn(m_tbNUM)

  End Sub


#End Region

End Class
