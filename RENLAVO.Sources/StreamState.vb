''' <summary>
''' Value type that holds counters, offsets, status codes, a timestamp and a payload buffer, with
''' the active flag also reachable through accessor methods.
''' </summary>
Friend Structure StreamState
#Region "Structure Members"
    Public IsActive As Boolean
    Public Counter As Integer
    Public Offset As Integer
    Public Length As Integer
    Public Flags As Integer
    Public Timestamp As Long
    Public Version As Integer
    Public Mode As Integer
    Public Priority As Integer
    Public Index As Integer
    Public Status As Integer
    Public Code As Integer
    ''' <summary>
    ''' Copying the structure copies only this array reference, so all copies share the same bytes.
    ''' </summary>
    Public Payload As Byte()
    Public IsReady As Boolean
#End Region

#Region "Properties"
    Public Function ReadActiveFlag() As Boolean
        Return Me.IsActive
    End Function

    Public Sub WriteActiveFlag(ByVal value As Boolean)
        Me.IsActive = value
    End Sub
#End Region 'Properties

End Structure 'StreamState
