''' <summary>
''' Metadata for one record column: its name, whether it is required, enabled and default, its min
''' and max values, and the serial types it accepts.
''' </summary>
Friend NotInheritable Class ColumnDefinition
    Private _Enabled As Boolean
    Private _Default As Boolean
    Private _MinValue As Long
    Private _MaxValue As Long
    Private _Name As String
    Private _Required As Boolean
    Private _Values As List(Of SerialType)

    ''' <summary>
    ''' A new column starts disabled, with an empty list of accepted serial types.
    ''' </summary>
    Public Sub New(required As Boolean, displayName As String)
        Me._Enabled = False
        Me._Name = [String].Empty
        Me._Values = New List(Of SerialType)()
        Me._Required = required
        Me._Name = displayName
    End Sub

    Public Function IsEnabled() As Boolean
        Return Me._Enabled
    End Function

    Public Sub SetEnabled(value As Boolean)
        Me._Enabled = value
    End Sub

    Public Function IsDefault() As Boolean
        Return Me._Default
    End Function

    Public Sub SetDefault(value As Boolean)
        Me._Default = value
    End Sub

    Public Function GetMinValue() As Long
        Return Me._MinValue
    End Function

    Public Sub SetMinValue(value As Long)
        Me._MinValue = value
    End Sub

    Public Function GetMaxValue() As Long
        Return Me._MaxValue
    End Function

    Public Sub SetMaxValue(value As Long)
        Me._MaxValue = value
    End Sub

    Public Function GetName() As String
        Return Me._Name
    End Function

    Public Function IsRequired() As Boolean
        Return Me._Required
    End Function

    Public Sub SetRequired(value As Boolean)
        Me._Required = value
    End Sub

    ''' <summary>
    ''' Returns the live list, so adding to it changes this column. RecordSchema2 relies on that
    ''' when it fills each column.
    ''' </summary>
    Public Function GetValues() As List(Of SerialType)
        Return Me._Values
    End Function

    ''' <summary>
    ''' This stores the given list itself, replacing the current one.
    ''' </summary>
    Public Sub SetValues(value As List(Of SerialType))
        Me._Values = value
    End Sub

    Public Overrides Function ToString() As String
        Return Me._Name
    End Function
End Class
