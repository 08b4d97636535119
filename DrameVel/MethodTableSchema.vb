''' <summary>
''' Column layout built in AddColumn order. All True columns come first, and the single False column
''' is last.
''' </summary>
Friend NotInheritable Class MethodTableSchema
    Inherits TableSchema3

#Region "Members"

    Private sxColumnHeader As ColumnDefinition

#End Region 'Members.

#Region "Constructors"

    Public Sub New()

        MyBase.New(1, 32768)
        SetSortKey(3)

        sbcColumnHeaderDefinition()

    End Sub

#End Region 'Constructors.

#Region "Methods"

    Private Sub sbcColumnHeaderDefinition()

        ' Marked as default and accepts only the Null serial type, so this column is always stored
        ' as Null. The field, param and property tables open with the same header and pattern.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320676))
        With sxColumnHeader
            .SetDefault(True)
        End With
        sxColumnHeader.GetValues().Add(SerialType.Null)
        AddColumn(sxColumnHeader)

        ' The property table uses this header with max 0 and min 1048569. Here it is limited to
        ' max 10 and min 134217721.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320734))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(10)
        sxColumnHeader.SetMaxValue(134217721)
        AddColumn(sxColumnHeader)

        ' Created with True yet accepts Null, as do two later columns, so True does not exclude
        ' Null in this table.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982324142))
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(1048569)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982306923))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982306883))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982321758))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982301727))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982301923))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Integer24)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        AddColumn(sxColumnHeader)

        ' Only 48- or 64-bit integers or Constant0 are accepted here. Smaller integer widths are
        ' rejected. The same holds for the next column and for the one added after the
        ' exact-length string.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982306908))
        sxColumnHeader.GetValues().Add(SerialType.Integer48)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982306880))
        sxColumnHeader.GetValues().Add(SerialType.Integer48)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        AddColumn(sxColumnHeader)

        ' Max and min are both 12. The field table uses this header with both set to 36.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982320865))
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(12)
        sxColumnHeader.SetMaxValue(12)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982301904))
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982301916))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Integer48)
        sxColumnHeader.GetValues().Add(SerialType.Integer64)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982328083))
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(1)
        sxColumnHeader.SetMaxValue(8185)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982301867))
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(10)
        sxColumnHeader.SetMaxValue(134217721)
        AddColumn(sxColumnHeader)

        ' Accepts Constant1 but not Constant0.
        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982327733))
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Integer24)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982303536))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        AddColumn(sxColumnHeader)

        sxColumnHeader = New ColumnDefinition(True, StringResources2.GetString(-1982306833))
        sxColumnHeader.GetValues().Add(SerialType.Constant0)
        sxColumnHeader.GetValues().Add(SerialType.Constant1)
        sxColumnHeader.GetValues().Add(SerialType.Integer8)
        sxColumnHeader.GetValues().Add(SerialType.Integer16)
        sxColumnHeader.GetValues().Add(SerialType.Integer24)
        AddColumn(sxColumnHeader)

        ' The only column created with False. It accepts Null or a string.
        sxColumnHeader = New ColumnDefinition(False, StringResources2.GetString(-1982307063))
        sxColumnHeader.GetValues().Add(SerialType.Null)
        sxColumnHeader.GetValues().Add(SerialType.String)
        sxColumnHeader.SetMinValue(0)
        sxColumnHeader.SetMaxValue(134217721)
        AddColumn(sxColumnHeader)

    End Sub

#End Region 'Methods.

End Class
