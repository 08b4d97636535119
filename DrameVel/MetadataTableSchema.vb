' Builds a table layout as an ordered list of column definitions. The base is created with 3 and
' 2048, and sort key 3 is set. Then each column is appended with the serial types it may hold and,
' for text and blob columns, a minimum and maximum value. Column position is the order of the
' AddColumn calls, so inserting, removing or moving a block shifts every later column.
Option Compare Binary
Option Explicit On
Option Strict On

Friend NotInheritable Class MetadataTableSchema : Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reassigned before each AddColumn, so after construction it points only at
    ''' the last column added.
    ''' </summary>
    Private field As ColumnDefinition

#Region "Constructor"

    Public Sub New()
        MyBase.New(3, 2048)

        ' Called before DefineColumns, so the sort key is set while the schema still has no
        ' columns.
        SetSortKey(3)

        DefineColumns()

    End Sub

    Private Sub DefineColumns()

#Region "Key"
        ' The key column is the only string column with a minimum of 12; the GUID column uses 8
        ' and the rest use 0.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322458))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(12L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "String Fields"

        ' Each text column below repeats one pattern: a new definition, the String serial type,
        ' bounds 0 to 8185, then AddColumn in place.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322679))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)

#Region "Practice Area Group Name"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322632))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "SR Type Group Name"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322655))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "Title Group Name"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322604))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "Guides"
        ' Guides takes only Blob values, bounded 0 to 1536, lower than the 8185 used by the text
        ' columns.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322563))
        field.GetValues().Add(SerialType.Blob)
        field.SetMinValue(0L)
        field.SetMaxValue(1536L)
        AddColumn(field)
#End Region

#Region "Notes"
        ' Notes is the only string column whose maximum is 0 as well as its minimum.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322592))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(0L)
        field.SetMaxValue(0L)
        AddColumn(field)
#End Region

#Region "GUID"
        ' GUID keeps the 8185 maximum but raises the minimum to 8.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322281))
        field.GetValues().Add(SerialType.String)
        field.SetMinValue(8L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "IsActive"

        ' Flag columns list Integer8, Constant0 and Constant1 and call neither SetMinValue nor
        ' SetMaxValue, so they keep ColumnDefinition's own bounds.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322264))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        AddColumn(field)
#End Region

#Region "PartialOr_All"
        ' Accepts 8, 32 and 64-bit integers and Constant0, but unlike the flag columns not
        ' Constant1.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322216))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Integer32)
        field.GetValues().Add(SerialType.Integer64)
        field.GetValues().Add(SerialType.Constant0)
        AddColumn(field)
#End Region

#Region "AutoExclude"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322227))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        AddColumn(field)
#End Region

#Region "AutoValidate"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322185))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        AddColumn(field)

#End Region

#Region "AutoValidateQualified"
        ' Same as the other flag columns, with Null added as a fourth allowed type.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322206))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        field.GetValues().Add(SerialType.Null)
        AddColumn(field)
#End Region

#Region "DateEffective"
        ' Blob or Null, bounded 4 to 1024.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322410))
        field.GetValues().Add(SerialType.Blob)
        field.GetValues().Add(SerialType.Null)
        field.SetMinValue(4L)
        field.SetMaxValue(1024L)
        AddColumn(field)
#End Region

#Region "OneLetterMatch"
        ' The only column that also accepts Integer16 besides Integer8, Constant0, Constant1 and
        ' Null.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322383))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Integer16)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        field.GetValues().Add(SerialType.Null)
        AddColumn(field)
#End Region

#Region "DateForAudit"
        ' Blob or Null with a minimum of 28, the highest minimum in this schema.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322400))
        field.GetValues().Add(SerialType.Blob)
        field.GetValues().Add(SerialType.Null)
        field.SetMinValue(28L)
        field.SetMaxValue(8185L)
        AddColumn(field)

#End Region

#Region "AutoValidateSuffix"
        ' Same integer set as PartialOr_All plus Null.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322310))
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Integer32)
        field.GetValues().Add(SerialType.Integer64)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Null)
        AddColumn(field)
#End Region

#Region "Orientation"
        ' This and the two Renewal columns are the only text columns that also allow Null.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982322324))
        field.GetValues().Add(SerialType.String)
        field.GetValues().Add(SerialType.Null)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "RenewalMonth"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982327048))
        field.GetValues().Add(SerialType.String)
        field.GetValues().Add(SerialType.Null)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "RenewalWeek"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982327168))
        field.GetValues().Add(SerialType.String)
        field.GetValues().Add(SerialType.Null)
        field.SetMinValue(0L)
        field.SetMaxValue(8185L)
        AddColumn(field)
#End Region

#Region "AutoValidateVocative"
        ' Null is listed first here and in the next column, unlike the other flag columns, which
        ' add Null last or not at all.
        field = New ColumnDefinition(True, StringResources2.GetString(-1982327063))
        field.GetValues().Add(SerialType.Null)
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        AddColumn(field)
#End Region

#Region "CmsBenefitsSample"
        field = New ColumnDefinition(True, StringResources2.GetString(-1982327077))
        field.GetValues().Add(SerialType.Null)
        field.GetValues().Add(SerialType.Integer8)
        field.GetValues().Add(SerialType.Constant0)
        field.GetValues().Add(SerialType.Constant1)
        AddColumn(field)
#End Region

#End Region
    End Sub

#End Region

End Class
