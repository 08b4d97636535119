''' <summary>
''' Column layout of the main record table
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class TableSchemaBuilder3
    Inherits TableSchema3

#Region "  Members  "

    ''' <summary>
    ''' Current column definition
    ''' </summary>
    ''' <remarks></remarks>
    Private m_column As ColumnDefinition

#End Region


#Region "  Constructor  "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Unlike the metadata layout, no sort key is set here. The base receives only these two
        ' values, and the columns follow in call order.
        MyBase.New(1, 4096)
        DefineColumns()
    End Sub

#End Region


#Region "  Methods  "

    ''' <summary>
    ''' Defines the table columns
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DefineColumns()

        ' The first column is marked as default and allows only Null.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982323749))
        m_column.SetDefault(True)
        m_column.GetValues().Add(SerialType.Null)
        AddColumn(m_column)

        ' This column allows only a single serial type, Integer64.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982323337))
        m_column.GetValues().Add(SerialType.Integer64)
        AddColumn(m_column)

        ' Only integer widths from 16 to 32 bits are listed, so the constants and Integer8 are not
        ' in this column's list.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324069))
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Integer24)
        m_column.GetValues().Add(SerialType.Integer32)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324085))
        m_column.GetValues().Add(SerialType.Integer64)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324048))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324059))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Integer8)
        m_column.GetValues().Add(SerialType.Integer16)
        m_column.GetValues().Add(SerialType.Integer24)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324020))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Integer64)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982323980))
        m_column.GetValues().Add(SerialType.Constant0)
        m_column.GetValues().Add(SerialType.Constant1)
        AddColumn(m_column)

        ' The max is 1 and the min is 57 here and in the next column.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324198))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(1L)
        m_column.SetMaxValue(57L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324221))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(1L)
        m_column.SetMaxValue(57L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324173))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(6L)
        ' This min is 1048569 rather than the 8185 used by the next column, although both have a
        ' max of 6.
        m_column.SetMaxValue(1048569L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324190))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(6L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(8185L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324146))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(1048569L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324109))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(1048569L)
        AddColumn(m_column)

        ' This is the only column in this layout that calls SetEnabled. Its max and min are both
        ' 32.
        m_column = New ColumnDefinition(True, StringResources2.GetString(-1982324122))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetEnabled(True)
        m_column.SetMinValue(32L)
        m_column.SetMaxValue(32L)
        AddColumn(m_column)

        ' The last two columns take False as their first argument.
        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982323819))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(57L)
        AddColumn(m_column)

        m_column = New ColumnDefinition(False, StringResources2.GetString(-1982323837))
        m_column.GetValues().Add(SerialType.String)
        m_column.SetMinValue(0L)
        m_column.SetMaxValue(57L)
        AddColumn(m_column)

    End Sub

#End Region

End Class
