' Declares the read-only view of a device: its IDs, parent link, drive, identity, type, format,
' size, sort key, kind and readiness.
Namespace Devices
    Interface IDeviceInfo
        ReadOnly Property ID As Integer
        ReadOnly Property ParentID As Integer
        ReadOnly Property Drive As String
        ReadOnly Property Identity As String
        ReadOnly Property Type As String
        ReadOnly Property Format As String
        ''' <summary>
        ''' Bytes is the only writable member, and nothing here ties it to the Size string.
        ''' </summary>
        Property Bytes As Long
        ReadOnly Property Size As String
        ReadOnly Property DeviceID As String
        ReadOnly Property DeviceSortBy As String
        ReadOnly Property DeviceType As DeviceKind
        ReadOnly Property IsReady As Boolean
    End Interface
End Namespace
