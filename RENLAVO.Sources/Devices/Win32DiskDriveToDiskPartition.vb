Namespace Devices
''' <summary>
''' Both ends are plain strings, and nothing here parses or checks them.
''' </summary>
Public Class Win32DiskDriveToDiskPartition
    ''' <summary>
    ''' Reference to a Win32DiskDrive instance. 
    ''' </summary>
    Public Property Antecedent As String

    ''' <summary>
    ''' Reference to a Win32DiskPartition instance.
    ''' </summary>
    Public Property Dependent As String
End Class
End Namespace
