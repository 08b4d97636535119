''' <summary>
''' Value type that groups one contact's text fields, creation and update times and an enabled flag,
''' which can be set directly or through the two accessor methods.
''' </summary>
Friend Structure ContactRecord
#Region "Structure Members"
    Public IsEnabled As Boolean
    Public FirstName As String
    Public LastName As String
    Public Email As String
    Public Phone As String
    Public Address As String
    Public City As String
    Public Region As String
    Public CreatedAt As DateTime
    Public UpdatedAt As DateTime
    Public Country As String
    Public PostalCode As String
    Public Company As String
    Public Title As String
    Public Notes As String
    Public Website As String
    Public Tag As String
    Public Reference As String
    Public Code As String
#End Region 'Structure Members

#Region "Properties"
    Public Function ReadEnabledFlag() As Boolean
        Return Me.IsEnabled
    End Function

    ''' <summary>
    ''' Because the structure is a value type, calling this on a copy leaves the original record's
    ''' flag unchanged.
    ''' </summary>
    Public Sub WriteEnabledFlag(ByVal value As Boolean)
        Me.IsEnabled = value
    End Sub
#End Region 'Properties

End Structure 'ContactRecord
