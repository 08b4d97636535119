''' <summary>
''' テーブルの列定義を行う
''' </summary>
Friend NotInheritable Class DatabaseSchema
    Inherits TableSchema3


#Region "フィールド"

    ''' <summary>
    ''' Working slot that CreateColumns points at each new column in turn, so after construction it
    ''' refers only to the last column added.
    ''' </summary>
    Private m_column As ColumnDefinition

#End Region


#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' The base constructor finishes before CreateColumns runs, so every AddColumn call happens
        ' after base initialization.
        MyBase.New(1, 4096)

        CreateColumns()

    End Sub

#End Region


#Region "列定義"

    ''' <summary>
    ''' 列を定義する
    ''' </summary>
    Private Sub CreateColumns()
        ' schema is Me, so assigning through schema is the same as setting m_column directly.
        Dim schema As DatabaseSchema = Me
        ' Each block builds one column, adds its allowed serial types, optionally sets bounds,
        ' then passes it to AddColumn; columns are added in this order.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982302321))
        ' Only this first column calls SetDefault, and it lists Null as its only serial type.
        column.SetDefault(True)
        schema.m_column = column
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        m_column.GetValues().Add(SerialType.String)
        ' String columns get both a minimum and a maximum, while the other columns never call
        ' these setters.
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(1048569L)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(134217721L)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982323293))
        ' Three serial types are listed here, so this column accepts any of them.
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982322814))
        ' This and the next two columns have the same definition: Null or Integer48.
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer48)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982302625))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer48)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982302643))
        m_column.GetValues().Add(SerialType.Null)
        m_column.GetValues().Add(SerialType.Integer48)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        m_column.GetValues().Add(SerialType.String)
        ' Minimum and maximum are both 12, so only one bound value is allowed.
        m_column.SetMinValue(12L)
        m_column.SetMaxValue(12L)
        AddColumn(m_column)
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982302598))
        ' The last column accepts only Constant0 or Constant1.
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)
    End Sub

#End Region

End Class
