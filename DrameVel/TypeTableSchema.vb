''' <summary>
''' Column layout of one exchange table. Columns are added in the order of the AddColumn calls
''' below, so that order is the column order. Every column created with True comes before every
''' column created with False.
''' </summary>
Friend NotInheritable Class TypeTableSchema
    Inherits TableSchema3

#Region "Members"

    ''' <summary>
    ''' Reused for each column. Each AddColumn call gets its own new instance, and after
    ''' construction the field holds only the last column.
    ''' </summary>
    Private sxColumnHeader As ColumnDefinition

#End Region 'Members.

#Region "Constructors"

    Public Sub New()

        MyBase.New(2, 2048)
        SetSortKey(3)

        sbcColumnHeaderDefinition()

    End Sub

#End Region 'Constructors.

#Region "Methods"

    ''' <summary>
    ''' SetMinValue and SetMaxValue are used only on String and Blob columns. Integer columns are
    ''' limited only by the serial types listed for them.
    ''' </summary>
    Private Sub sbcColumnHeaderDefinition()

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(12)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        ' The only Blob among the True columns. Its min value is 1536, where the string columns
        ' here use 8185.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        sxColumnHeader.GetValues().Add(SerialType.Blob)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1536)
        AddColumn(sxColumnHeader)

        ' Max and min are both 0, unlike every other string column in this table.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(0)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(8)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322248))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' Also accepts 32- and 64-bit integers but not Constant1, unlike the columns on either
        ' side.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        ' From here on every column is created with False, and every one of them also permits
        ' Null.
        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982322206))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        ' Blob or Null, with max 4 and min 1024.
        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982322410))
        sxColumnHeader.GetValues().Add(SerialType.Blob)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.SetMinValue(4)
        sxColumnHeader.SetMaxValue(1024)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982322383))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        ' Blob or Null, with 28, the largest max value in this table.
        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982322400))
        sxColumnHeader.GetValues().Add(SerialType.Blob)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.SetMinValue(28)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982322310))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer32)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982322324))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982327597))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982327168))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982327555))
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982327077))
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

    End Sub

#End Region 'Methods.

End Class
