''' <summary>
''' Defines a fixed column layout by passing 1, 4096 and 3 to the TableSchema3 constructor and then
''' running Build. Build creates each ColumnDefinition in turn, lists its SerialType values, sets
''' both bounds on every column that lists String or Blob, and passes it to AddColumn. The single
''' field m_tbDOC is the working reference for every step. Columns constructed with True all come
''' before those constructed with False. Many column keys are shared with PrimaryTableSchema, but
''' several get different types, bounds or flags.
''' </summary>
Friend NotInheritable Class ArchiveTableSchema

  Inherits TableSchema3

#Region "Constructeur"
  Public Sub New()
    ' Passes a third argument, 3, which no other schema class here passes; PrimaryTableSchema and
    ' SecondaryTableSchema3 give the same 1 and 4096 without it.
    MyBase.New(1, 4096, 3)
    ' Build runs only after MyBase.New returns, so the base part exists before the first AddColumn
    ' call.
    Build()
  End Sub
#End Region

#Region "Internal / Create"

  ''' <summary>
  ''' Reassigned before each column in Build, so after construction it refers to the last column
  ''' added.
  ''' </summary>
  Private m_tbDOC As ColumnDefinition

  Private Sub Build()

    ' Opening column: SetDefault(True) with Null as its only listed type, the same setup
    ' PrimaryTableSchema and SecondaryTableSchema3 use for this key.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
    m_tbDOC.SetDefault(True)
    m_tbDOC.GetValues().Add(SerialType.Null)
    AddColumn(m_tbDOC)

    ' SetMinValue is 0 here, where PrimaryTableSchema uses 3 for the same two keys.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(1048569)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(1048569)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbDOC)

    ' This column and the next list all eight types from Constant0 to Integer64, the widest
    ' numeric lists in this schema.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Integer16)
    m_tbDOC.GetValues().Add(SerialType.Integer24)
    m_tbDOC.GetValues().Add(SerialType.Integer32)
    m_tbDOC.GetValues().Add(SerialType.Integer48)
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982320902))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Integer16)
    m_tbDOC.GetValues().Add(SerialType.Integer24)
    m_tbDOC.GetValues().Add(SerialType.Integer32)
    m_tbDOC.GetValues().Add(SerialType.Integer48)
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbDOC)

    ' Integer8, Constant0 and Constant1 in that order, a list this schema repeats for four columns
    ' and PrimaryTableSchema uses for the same keys.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982320916))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982321128))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982321142))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    ' Lists Integer64 where its neighbours list Constant1; PrimaryTableSchema gives this key
    ' Integer64 alone and adds it earlier, before the wide integer columns.
    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    ' Every column from here to the end is constructed with False; PrimaryTableSchema builds this
    ' key with True and the same cap of 1048569.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982321106))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(1048569)
    AddColumn(m_tbDOC)

    ' Capped at 57, as is the next column, where PrimaryTableSchema caps both keys at 127; two
    ' later shared keys also get 70 and 80 here against 8185 and 255 there.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982321057))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(57)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982321073))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(57)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982321055))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(70)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320704))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(45)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982321039))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(80)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320652))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(80)
    AddColumn(m_tbDOC)

    ' Both bounds are 36, the only column in this schema whose minimum is not 0.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320865))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(36)
    m_tbDOC.SetMaxValue(36)
    AddColumn(m_tbDOC)

    ' Blob alone, while PrimaryTableSchema lists String and Blob for this key under the same cap
    ' of 8185.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320681))
    m_tbDOC.GetValues().Add(SerialType.Blob)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320888))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(8185)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320838))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(1048569)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320856))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(1048569)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320815))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(1048569)
    AddColumn(m_tbDOC)

    ' Constant0, Integer8 and Integer64 without Constant1, unlike the Integer8, Constant0,
    ' Constant1 column that follows.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982324085))
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Integer64)
    AddColumn(m_tbDOC)

    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320818))
    m_tbDOC.GetValues().Add(SerialType.Integer8)
    m_tbDOC.GetValues().Add(SerialType.Constant0)
    m_tbDOC.GetValues().Add(SerialType.Constant1)
    AddColumn(m_tbDOC)

    ' The only column in these schema classes that calls SetEnabled; its cap of 10 is the smallest
    ' in this schema.
    m_tbDOC = New ColumnDefinition(False, StringResources2.GetString(-1982320770))
    m_tbDOC.GetValues().Add(SerialType.String)
    m_tbDOC.SetEnabled(True)
    m_tbDOC.SetMinValue(0)
    m_tbDOC.SetMaxValue(10)
    AddColumn(m_tbDOC)

  End Sub


#End Region

End Class
