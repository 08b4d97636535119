Namespace Devices
''' <summary>
''' Holds only the identity fields of Win32DiskDrive under the same names. Nothing here keeps it in
''' step with a full instance, and unset fields stay Nothing.
''' </summary>
Public Class Win32DiskDriveInfo
    ''' <summary>
    ''' Win32 device identifier of the disk drive.
    ''' </summary>
    Public Property DeviceID As String

    ''' <summary>
    ''' Revision of the disk drive firmware. (ex.: DiskDrive.FirmwareRevision("3.02"))
    ''' </summary>
    Public Property FirmwareRevision As String

    ''' <summary>
    ''' Maker of the disk drive. (ex.: DiskDrive.Manufacturer("LITE-ON IT Corporation"))
    ''' </summary>
    Public Property Manufacturer As String

    ''' <summary>
    ''' Device model. (ex.: DiskDrive.Model("ST3160021A"))
    ''' </summary>
    Public Property Model As String

    ''' <summary>
    ''' Manufacturer's serial number of the disk drive or the flash device's baseboard. (ex.: DiskDrive.SerialNumber("5SW34JRD"))
    ''' </summary>
    Public Property SerialNumber As String
End Class
End Namespace
