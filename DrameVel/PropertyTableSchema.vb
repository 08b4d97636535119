''' <summary>
''' Property table layout. It shares several header resources with the field and method tables, but
''' some integer columns here are narrower.
''' </summary>
Friend NotInheritable Class PropertyTableSchema
    Inherits TableSchema3

#Region "Members"

    ''' <summary>
    ''' Holds the column being set up. Each column gets its own New instance, so reassigning the
    ''' field leaves earlier columns unchanged.
    ''' </summary>
    Private sxColumnHeader As ColumnDefinition

#End Region 'Members.

#Region "Constructors"

    ''' <summary>
    ''' Passes 2, 4096 and 3 to the base constructor, then builds the columns. This class sets no
    ''' sort key itself.
    ''' </summary>
    Public Sub New()

        ' There is no SetSortKey call, as in the field table.
        MyBase.New(2, 4096, 3)

        ' Adds 11 columns, and each column's position follows the order of its AddColumn call.
        sbcColumnHeaderDefinition()

    End Sub

#End Region 'Constructors.

#Region "Methods"

    ''' <summary>
    ''' Creates nine True columns followed by two False ones. Limits are set only on the three
    ''' String columns. Several blocks reuse the field table's resource keys, but some change the
    ''' integer types.
    ''' </summary>
    Private Sub sbcColumnHeaderDefinition()

        ' The SetDefault column whose only listed type is Null, identical to the opening block of
        ' the field and parameter tables.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        With sxColumnHeader
            .SetDefault(True)
        End With
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320718))
        ' Open String column with limits 0 and 1048569. The next column has the same settings
        ' here.
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        ' The method table uses this header with max 10 and min 134217721. Here it uses 0 and
        ' 1048569.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        ' Only Integer32. The field table requires Integer64 for this header.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
        ' These two full-range integer columns match the field table's columns under the same
        ' keys, listing Constant0 through Integer64.
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Integer24)
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        sxColumnHeader.GetValues().Add(SerialType.Integer48)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320902))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Integer24)
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        sxColumnHeader.GetValues().Add(SerialType.Integer48)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320916))
        ' Only the Integer8, Constant0 and Constant1 trio. The same block appears under this key
        ' in the field table.
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' Integer32 here, where the field table allows Integer64 for this header.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' False columns start here. Unlike those in the type table, they do not accept Null.
        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982321106))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982321507))
        ' The last column is created with False and lists Constant0 and Integer8 through
        ' Integer24. It lists no Constant1 and no Null, and no limits are set.
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Integer24)
        AddColumn(sxColumnHeader)

    End Sub

#End Region 'Methods.

End Class
