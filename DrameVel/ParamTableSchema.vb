''' <summary>
''' Parameter table layout: a Null placeholder column, five string columns, then integer columns.
''' Every column is created with True.
''' </summary>
Friend NotInheritable Class ParamTableSchema
    Inherits TableSchema3

#Region "Members"

    ''' <summary>
    ''' Holds the ColumnDefinition being set up. Each column starts from a New instance, so
    ''' reassigning the field leaves earlier columns unchanged.
    ''' </summary>
    Private sxColumnHeader As ColumnDefinition

#End Region 'Members.

#Region "Constructors"

    ''' <summary>
    ''' Calls MyBase.New with 2, 32768 and 6, sets the sort key, and only then adds columns. The
    ''' sort key is therefore set while the table has no columns.
    ''' </summary>
    Public Sub New()

        ' Takes three base arguments and a sort key of 7, the highest sort key among these tables.
        MyBase.New(2, 32768, 6)
        SetSortKey(7)

        ' Adds 11 columns in AddColumn order: the Null column, five String columns, then five
        ' integer columns.
        sbcColumnHeaderDefinition()

    End Sub

#End Region 'Constructors.

#Region "Methods"

    Private Sub sbcColumnHeaderDefinition()

        ' The same opening block as the field and property tables: the SetDefault column whose
        ' only listed type is Null.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        With sxColumnHeader
            .SetDefault(True)
        End With
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        ' The five string columns have max values 3, 0, 0, 3 and 1, and all have min 8185.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982300422))
        ' SetMinValue 3 and SetMaxValue 8185. The five String columns differ only in SetMinValue
        ' (3, 0, 0, 3, 1), and none of them lists Null.
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(3)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982327437))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(3)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(1)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        ' Only 32- or 48-bit integers. The next two columns accept only Integer64.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982300486))
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        sxColumnHeader.GetValues().Add(SerialType.Integer48)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982300503))
        ' Integer64 is the only type here. Neither this column nor the next lists Constant0, so
        ' they accept fewer forms than the trio columns that close the table.
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982300435))
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982300454))
        ' The last two columns take only Integer8, Constant0 and Constant1, and nothing wider.
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982300469))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

    End Sub

#End Region 'Methods.

End Class
