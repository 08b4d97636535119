Imports System.Management

Namespace Devices
Public Class Win32DiskDrive
    ''' <summary>
    ''' Availability and status of the device. (ex.: DiskDrive.Availability(3))
    ''' Values: 
    '''   1 - Other
    '''   2 - Unknown
    '''   3 - Running or Full Power
    '''   4 - Warning
    '''   5 - In Test
    '''   6 - Not Applicable
    '''   7 - Power Off
    '''   8 - Off Line
    '''   9 - Off Duty
    '''   10 - Degraded
    '''   11 - Not Installed
    '''   12 - Install Error
    '''   13 - Power Save - Unknown
    '''   14 - Power Save - Low Power Mode
    '''   15 - Power Save - Standby
    ''' </summary>
    Public Property Availability As UInt16

    ''' <summary>
    ''' Number of bytes in a sector on a disk. This property should be set with a value of 0 (zero) if the disk has never been formatted. (ex.: DiskDrive.BytesPerSector(512))
    ''' </summary>
    Public Property BytesPerSector As UInt32

    ''' <summary>
    ''' Array of capabilities supported by the logical device. (ex.: DiskDrive.Capabilities(3))
    ''' Values: 
    '''  0 - Unknown
    '''  1 - Other
    '''  2 - Sequential Access
    '''  3 - Random Access
    '''  4 - Supports Writing
    '''  5 - Encryption
    '''  6 - Compression
    '''  7 - Supports Removable Media
    '''  8 - Manual Cleaning
    '''  9 - Automatic Cleaning
    '''  10 - SMART Notification
    '''  11 - Supports Dual-Sided Media
    '''  12 - Predismount Eject Not Required 
    '''  13 - Requires Manual Intervention On Media Change
    '''  14 - Requires Manual Rewind Prior To Media Change 
    '''  15 - Requires Dismount When Media Is Changed
    '''  16 - Not Available
    '''  17 - Media Is Pre-Loaded
    '''  18 - Starts With Device Load Prior To Making Device Visible 
    '''  19 - Starts With Device Closed To Hide Media
    ''' </summary>
    Public Property Capabilities As UInt16()

    ''' <summary>
    ''' Array of capabilities logical device. (ex.: DiskDrive.CapabilityDescriptions(0))
    ''' </summary>
    Public Property CapabilityDescriptions As String()

    ''' <summary>
    ''' Disk caption. (ex.: DiskDrive.Caption("1394 - ST3160021A"))
    ''' </summary>
    Public Property Caption As String

    ''' <summary>
    ''' Type of compression algorithm used to compress the tape. (ex.: DiskDrive.CompressionMethod("LZ/A"))
    ''' Values: 
    '''  LZ/A
    '''  LZ-II
    '''  Undefined
    ''' </summary>
    Public Property CompressionMethod As String

    ''' <summary>
    ''' Win32 Configuration Manager error code. (ex.: DiskDrive.ConfigManagerErrorCode(3))
    ''' </summary>
    Public Property ConfigManagerErrorCode As UInt32

    ''' <summary>
    ''' If TRUE, the driver is configured differently from the default configuration manager value. (ex.: DiskDrive.ConfigManagerUserConfig(False))
    ''' </summary>
    Public Property ConfigManagerUserConfig As Boolean

    ''' <summary>
    ''' Name of the first concrete class that appears in the inheritance chain of the Win32 Win32DiskDrive class instance. (ex.: DiskDrive.CreationClassName("Win32_DiskDrive"))
    ''' </summary>
    Public Property CreationClassName As String

    ''' <summary>
    ''' Specifies the block size, in bytes, for each LBA (logical block) type media. (ex.: DiskDrive.DefaultBlockSize(15))
    ''' </summary>
    Public Property DefaultBlockSize As UInt64

    ''' <summary>
    ''' Description of the object. (ex.: DiskDrive.Description("Disk drive"))
    ''' </summary>
    Public Property Description As String

    ''' <summary>
    ''' Win32 device identifier of the disk drive. (ex.: DiskDrive.DeviceID("\\.\PHYSICALDRIVE0"))
    ''' </summary>
    Public Property DeviceID As String

    ''' <summary>
    ''' If TRUE, the error reported in LastErrorCode is now cleared. (ex.: DiskDrive.ErrorCleared(False))
    ''' </summary>
    Public Property ErrorCleared As Boolean

    ''' <summary>
    ''' Descriptive description of the current error reported on the disk drive.
    ''' </summary>
    Public Property ErrorDescription As String

    ''' <summary>
    ''' Free-form string describing the error detection and correction methodology used on the object. (ex.: DiskDrive.ErrorMethodology("IBM ECC"))
    ''' </summary>
    Public Property ErrorMethodology As String

    ''' <summary>
    ''' Revision of the disk drive firmware. (ex.: DiskDrive.FirmwareRevision("3.02"))
    ''' </summary>
    Public Property FirmwareRevision As String

    ''' <summary>
    ''' Physical number the driver uses to uniquely identify a physical disk drive. (ex.: DiskDrive.Index("0"))
    ''' </summary>
    Public Property Index As UInt32

    ''' <summary>
    ''' Date and time the object was installed. This property does not need a value to indicate that the object is installed. 
    ''' </summary>
    Public Property InstallDate As Date

    ''' <summary>
    ''' Type of disk drive interface. For example: SCSI, IDE. This property is inherited from CIM_DiskDrive. (ex.: DiskDrive.InterfaceType("1394"))
    ''' </summary>
    Public Property InterfaceType As String

    ''' <summary>
    ''' Last error code reported by the logical device. (ex.: DiskDrive.LastErrorCode(0))
    ''' </summary>
    Public Property LastErrorCode As UInt32

    ''' <summary>
    ''' Maker of the disk drive. (ex.: DiskDrive.Manufacturer("LITE-ON IT Corporation"))
    ''' </summary>
    Public Property Manufacturer As String

    ''' <summary>
    ''' Maximum block size, in bytes, for media using Logical Block Access (LBA) 
    ''' </summary>
    Public Property MaxBlockSize As UInt64

    ''' <summary>
    ''' Maximum size, in kilobytes, for media supported by this Win32 device. If the maximum size is unknown, this property should be set to NULL. 
    ''' </summary>
    Public Property MaxMediaSize As UInt64

    ''' <summary>
    ''' If TRUE, there is media in the drive. This property is inherited from CIM_MediaAccessDevice.
    ''' </summary>
    Public Property MediaLoaded As Boolean

    ''' <summary>
    ''' Type of media used or accepted by this device. (ex.: DiskDrive.MediaType("Removable Media"))
    ''' </summary>
    Public Property MediaType As String

    ''' <summary>
    ''' Specifies the minimum block size, in bytes, for media using LBA. 
    ''' </summary>
    Public Property MinBlockSize As UInt64

    ''' <summary>
    ''' Device model. (ex.: DiskDrive.Model("ST3160021A"))
    ''' </summary>
    Public Property Model As String

    ''' <summary>
    ''' Name of the disk drive, same as its DeviceID. (ex.: DiskDrive.Name("\\.\PHYSICALDRIVE0"))
    ''' </summary>
    Public Property Name As String

    ''' <summary>
    ''' If TRUE, there is a request from the device to clean itself. 
    ''' </summary>
    Public Property NeedsCleaning As Boolean

    ''' <summary>
    ''' Number of media types supported by the device. If there is no limit, the value should be zero. 
    ''' </summary>
    Public Property NumberOfMediaSupported As UInt32

    ''' <summary>
    ''' Number of partitions on this physical disk drive that are recognized by the operating system. 
    ''' </summary>
    Public Property Partitions As UInt32

    ''' <summary>
    ''' Windows Plug and Play device identifier of the disk drive. (ex.: DiskDrive.PNPDeviceID("IDE\DISKST3160021A                        \3.22                                  \5&91A4585&0&0.0.0"))
    ''' </summary>
    Public Property PNPDeviceID As String

    ''' <summary>
    ''' Array of the specific power-related capabilities of a logical device. (ex.: DiskDrive.PowerManagementCapabilities(0))
    ''' Values: 
    '''   0 - Unknown
    '''   1 - Not Supported
    '''   2 - Disabled
    '''   3 - Enabled
    '''   4 - Power Saving Modes Entered Automatically
    '''   5 - Power State Settable
    '''   6 - Power Cycling Supported
    '''   7 - Timed Power-On Supported
    ''' </summary>
    Public Property PowerManagementCapabilities As UInt16()

    ''' <summary>
    ''' If TRUE, the logical device can be power-managed (can be put into suspend mode, and so on). This property does not indicate that power management features are enabled, but it does indicate that the logical device is capable of power management.
    ''' </summary>
    Public Property PowerManagementSupported As Boolean

    ''' <summary>
    ''' SCSI bus number. (ex.: DiskDrive.SCSIBus(0))
    ''' </summary>
    Public Property SCSIBus As UInt32

    ''' <summary>
    ''' Small Computer System Interface (SCSI) logical unit number (LUN). (ex.: DiskDrive.SCSILogicalUnit(0))
    ''' </summary>
    Public Property SCSILogicalUnit As UInt16

    ''' <summary>
    ''' Number of the physical connector on the SCSI host bus adapter (HBA). (ex.: DiskDrive.SCSIPort(0))
    ''' </summary>
    Public Property SCSIPort As UInt16

    ''' <summary>
    ''' Device's SCSI identifier. (ex.: DiskDrive.SCSITargetId(0))
    ''' </summary>
    Public Property SCSITargetId As UInt16

    ''' <summary>
    ''' Number of sectors in each track for this Win32 disk device. 
    ''' </summary>
    Public Property SectorsPerTrack As UInt32

    ''' <summary>
    ''' Manufacturer's serial number of the disk drive or the flash device's baseboard. (ex.: DiskDrive.SerialNumber("5SW34JRD"))
    ''' </summary>
    Public Property SerialNumber As String

    ''' <summary>
    ''' Integer assigned by the manufacturer to identify each unique physical disk in a computer. The value remains constant over time. 
    ''' </summary>
    Public Property Signature As UInt32

    ''' <summary>
    ''' Size of the disk drive. It is calculated by multiplying the total number of cylinders, the number of tracks in each cylinder, the number of sectors in each track, and the number of bytes in each sector. Be aware that this value should be considered an approximation of the maximum capacity of a disk drive, as properties such as TotalCylinders may be rounded down.
    ''' </summary>
    Public Property Size As UInt64

    ''' <summary>
    ''' Current status of the object. (ex.: DiskDrive.Status("OK"))
    ''' Values: Various operational and nonoperational statuses can be defined. Operational statuses include: "OK," "Degraded," and "Pred Fail" (an element, such as a SMART-enabled hard disk drive, may function properly but predicts a failure in the near future). Unknown indicates that the status is unknown or cannot be retrieved. Nonoperational statuses include: "Error," "Starting," "Stopping," and "Service." "Stressed," "NonRecover," "No Contact," and "Lost Communication" provide further information for diagnostic purposes. 
    ''' </summary>
    Public Property Status As String

    ''' <summary>
    ''' State of the logical device. If this property does not apply to the logical device, use the value 5 (Not Applicable). (ex.: DiskDrive.StatusInfo(3))
    ''' Values: 
    '''    1 - Other
    '''    2 - Unknown
    '''    3 - Enabled
    '''    4 - Disabled
    '''    5 - Not Applicable
    ''' </summary>
    Public Property StatusInfo As UInt16

    ''' <summary>
    ''' First concrete class that appears in the inheritance chain of an instance of Win32DiskDrive. (ex.: DiskDrive.SystemCreationClassName("Win32_ComputerSystem"))
    ''' </summary>
    Public Property SystemCreationClassName As String

    ''' <summary>
    ''' Name of the scoping computer system. (ex.: DiskDrive.SystemName("PRIMARY-DC"))
    ''' </summary>
    Public Property SystemName As String

    ''' <summary>
    ''' Total number of cylinders on the drive. Win32_DiskDrivePhysicalMedia must be queried to calculate drive capacity. (ex.: DiskDrive.TotalCylinders(19457))
    ''' </summary>
    Public Property TotalCylinders As UInt64

    ''' <summary>
    ''' Number of tracks on the drive. (ex.: DiskDrive.TotalHeads(0))
    ''' </summary>
    Public Property TotalHeads As UInt32

    ''' <summary>
    ''' Number of sectors on the drive. (ex.: DiskDrive.TotalSectors(312581808))
    ''' </summary>
    Public Property TotalSectors As UInt64

    ''' <summary>
    ''' Total number of tracks on the drive. (ex.: DiskDrive.TotalTracks(0))
    ''' </summary>
    Public Property TotalTracks As UInt64

    ''' <summary>
    ''' Number of tracks in each cylinder on the drive. (ex.: DiskDrive.TracksPerCylinder(0))
    ''' </summary>
    Public Property TracksPerCylinder As UInt32

    ''' <summary>
    ''' Short label built only from Index and Caption. For example, Index 0 and Caption "1394 -
    ''' ST3160021A" give "(0) 1394 - ST3160021A". Two instances with the same Index and Caption give
    ''' the same text, so the label alone does not tell them apart.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' String.Format writes a Nothing Caption as an empty string, so an unfilled instance
        ' yields "(0) " rather than throwing. Index has no null state and shows 0 until it is set.
        Return String.Format("({0}) {1}", Index, Caption)
    End Function
End Class
End Namespace
