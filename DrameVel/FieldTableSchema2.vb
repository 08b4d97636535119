''' <summary>
''' Field table layout: a fixed-length string column, string columns with different min values, and
''' integer columns that accept every integer width.
''' </summary>
Friend NotInheritable Class FieldTableSchema2
    Inherits TableSchema3

#Region "Members"

    ''' <summary>
    ''' Holds whichever column is being set up. Each column begins as a New ColumnDefinition, so
    ''' reassigning the field leaves earlier columns unchanged. After the constructor ends, it
    ''' refers to the last column added.
    ''' </summary>
    Private sxColumnHeader As ColumnDefinition

#End Region 'Members.

#Region "Constructors"

    ''' <summary>
    ''' Passes 10, 4096 and 4 to the TableSchema3 constructor, then builds the columns. Once New
    ''' returns, the instance has its full column list.
    ''' </summary>
    Public Sub New()

        ' There is no SetSortKey call here, unlike the type, method and parameter tables.
        MyBase.New(10, 4096, 4)

        ' This call must stay after MyBase.New. AddColumn belongs to the base class, and Visual
        ' Basic requires the base constructor call to be the first statement.
        sbcColumnHeaderDefinition()

    End Sub

#End Region 'Constructors.

#Region "Methods"

    ''' <summary>
    ''' Registers 28 columns, and the order of the AddColumn calls is the column order. Inserting or
    ''' moving a block shifts every later column. Each block creates a ColumnDefinition from a flag
    ''' and a resource string, appends the accepted SerialType values through GetValues, sets limits
    ''' only on String and Blob columns, then calls AddColumn. Every column is created with True
    ''' except the last.
    ''' </summary>
    Private Sub sbcColumnHeaderDefinition()

        ' This is the only column marked SetDefault(True), and Null is its only listed type. The
        ' method, parameter and property tables open with the same block.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        With sxColumnHeader
            .SetDefault(True)
        End With
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        ' Max and min are both 36. The method table uses this header with both set to 12.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        sxColumnHeader.GetValues().Add(SerialType.String)
        ' SetMinValue and SetMaxValue receive the same value, 36. Every other String column in
        ' this table passes 0 to SetMinValue.
        sxColumnHeader.SetMinValue(36)
        sxColumnHeader.SetMaxValue(36)
        AddColumn(sxColumnHeader)

        ' Widest String limits in this table, 0 and 1048569. The next column and four later String
        ' columns repeat exactly these settings.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321008))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321019))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        ' Only Integer64 is allowed. The property table uses this header with Integer32 only.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320969))
        ' Integer64 is the only listed type. Constant0 and the narrower widths are absent, unlike
        ' the two columns that follow.
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        ' Every width from Constant0 through Integer64 is listed, so any integer value fits. The
        ' next column is the same.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320937))
        ' The constants and then each width up to Integer64 are listed in ascending order. This
        ' column and the next are the only ones here with eight listed types.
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
        ' Only Integer8, Constant0 and Constant1 are listed. This trio recurs for several columns
        ' in every table shown, and none of those columns lists a wider integer.
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321128))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321142))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' The only Blob column in this table, with limits 0 and 8185. No other type, Null
        ' included, is listed.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320681))
        sxColumnHeader.GetValues().Add(SerialType.Blob)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        ' Integer8, Constant0 or Integer64. The property table uses Integer32 in place of
        ' Integer64 for this header.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320986))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321101))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' Only zero or a 64-bit integer.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982324085))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320818))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' The 0 to 1048569 String columns resume after the integer block. This one and the next
        ' three have identical settings.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321106))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320815))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320838))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320856))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        ' Last of the open String columns. Its SetMaxValue is 8185 instead of 1048569, the same
        ' upper limit as the Blob column.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320888))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        ' From here the string columns use small min values (57, 57, 70, 45, 80, 80, 10) instead
        ' of 1048569 or 8185.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321057))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(57)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321073))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(57)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321055))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(70)
        AddColumn(sxColumnHeader)

        ' SetMaxValue 45 is the smallest limit in this run, apart from the closing two columns at
        ' 10.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321620))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(45)
        AddColumn(sxColumnHeader)

        ' This column and the next share 80, the largest upper limit among the short String
        ' columns.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321039))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(80)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320652))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(80)
        AddColumn(sxColumnHeader)

        ' The only column with SetEnabled(True). It is called after the serial type is added and
        ' before the limits are set.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320770))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetEnabled(True)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(10)
        AddColumn(sxColumnHeader)

        ' The only False column. It has the same limits as the enabled column above, but it is not
        ' enabled.
        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982321638))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(10)
        ' This AddColumn is the final call, which keeps every True column ahead of the single
        ' False one. A True column added after it would break that ordering.
        AddColumn(sxColumnHeader)

    End Sub

#End Region 'Methods.

End Class
