' Reads disk drives, partitions, logical-disk links and storage volumes from WMI and copies each
' returned row into plain .NET objects. Each shared function creates its own
' ManagementObjectSearcher, enumerates the results and returns a new list, so the functions share
' no state and can be called in any order. GetDiskDriveToDiskPartition and
' GetLogicalDiskToPartition return association rows whose Antecedent and Dependent paths let a
' caller join drives to partitions and partitions to logical disks. GetPartitionMapping instead
' walks from physical disk to partition to volume and pairs each volume name with its disk.
' GetDiskInfo returns a reduced record for one drive, with a manufacturer derived from the model
' string.
Imports System.Management


Namespace Devices

  ''' <summary>
  ''' Holds only shared functions, so there is no instance state to create or keep between calls.
  ''' </summary>
  Public Class Win32Devices

    ''' <summary>
    ''' Returns the first Win32_DiskDrive row whose Index equals the argument, or Nothing when no
    ''' drive has that index.
    ''' </summary>
    Shared Function GetDiskInfo(ByVal index As Integer) As Win32DiskDriveInfo
      ' The index is formatted as an Integer, so the WQL text holds only digits and an optional
      ' minus sign and needs no quoting.
      Dim condition As String = String.Format("select * from Win32_DiskDrive where Index = {0}", index)
      Dim searcher As New ManagementObjectSearcher("root\cimv2", condition)
      ' Count makes the query run; the loop below calls Get again, so WMI runs the query a second
      ' time.
      If searcher.Get().Count > 0 Then
        For Each row As ManagementObject In searcher.Get
          Dim di As New Win32DiskDriveInfo()
          ' Each value is an Object from WMI and is assigned by late-bound implicit conversion; a
          ' property that WMI reports as null arrives as Nothing.
          di.DeviceID = row("DeviceID")
          di.FirmwareRevision = row("FirmwareRevision")
          di.Model = row("Model")
          ' CStr of Nothing gives Nothing, and the null-conditional operator then skips Trim, so a
          ' missing serial stays Nothing instead of throwing; padded text such as "  ABC123 "
          ' becomes "ABC123".
          di.SerialNumber = CStr(row("SerialNumber"))?.Trim()
          ' The manufacturer comes from the model prefix, not from the WMI Manufacturer property;
          ' for example, a model of "WDC WD10EZEX" gives "WDC".
          di.Manufacturer = GetManufacturer(CStr(row("Model")))
          ' Returning inside the loop means only the first matching row is ever used.
          Return di
        Next
      End If
      ' Reached only when the query returned no rows.
      Return Nothing
    End Function

    'Win32 Disk Drives
    Shared Function GetDiskDrives() As List(Of Win32DiskDrive)
      ' get WMI access to disk information.
      Dim win32DiskDrives As New List(Of Win32DiskDrive) 'Holds Win32 Disk Drives
      ' Select * returns every property, and each one is read below by name; asking a row for a
      ' name it lacks makes the indexer throw a ManagementException.
      Dim searcher As New ManagementObjectSearcher("root\cimv2", "select * from Win32_DiskDrive")
      For Each row As ManagementObject In searcher.Get
        ' Write to DiskDrives List First as ManagementObject
        Dim mgmtObjWin32_DiskDrive = row
        ' Write to Win32_DiskDrive
        Dim win32_DiskDrive As New Win32DiskDrive()
        ' Array-valued properties such as Capabilities and CapabilityDescriptions come back as
        ' arrays, and the target property types decide how each Object is converted.
        win32_DiskDrive.Availability = mgmtObjWin32_DiskDrive("Availability")
        win32_DiskDrive.BytesPerSector = mgmtObjWin32_DiskDrive("BytesPerSector")
        win32_DiskDrive.Capabilities = mgmtObjWin32_DiskDrive("Capabilities")
        win32_DiskDrive.CapabilityDescriptions = mgmtObjWin32_DiskDrive("CapabilityDescriptions")
        win32_DiskDrive.Caption = mgmtObjWin32_DiskDrive("Caption")
        win32_DiskDrive.CompressionMethod = mgmtObjWin32_DiskDrive("CompressionMethod")
        win32_DiskDrive.ConfigManagerErrorCode = mgmtObjWin32_DiskDrive("ConfigManagerErrorCode")
        win32_DiskDrive.ConfigManagerUserConfig = mgmtObjWin32_DiskDrive("ConfigManagerUserConfig")
        win32_DiskDrive.CreationClassName = mgmtObjWin32_DiskDrive("CreationClassName")
        win32_DiskDrive.DefaultBlockSize = mgmtObjWin32_DiskDrive("DefaultBlockSize")
        win32_DiskDrive.Description = mgmtObjWin32_DiskDrive("Description")
        win32_DiskDrive.DeviceID = mgmtObjWin32_DiskDrive("DeviceID")
        win32_DiskDrive.ErrorCleared = mgmtObjWin32_DiskDrive("ErrorCleared")
        win32_DiskDrive.ErrorDescription = mgmtObjWin32_DiskDrive("ErrorDescription")
        win32_DiskDrive.FirmwareRevision = mgmtObjWin32_DiskDrive("FirmwareRevision")
        win32_DiskDrive.Index = mgmtObjWin32_DiskDrive("Index")
        win32_DiskDrive.InstallDate = mgmtObjWin32_DiskDrive("InstallDate")
        win32_DiskDrive.InterfaceType = mgmtObjWin32_DiskDrive("InterfaceType")
        win32_DiskDrive.LastErrorCode = mgmtObjWin32_DiskDrive("LastErrorCode")
        ' Unlike GetDiskInfo, this keeps the raw WMI Manufacturer value rather than deriving one
        ' from the model.
        win32_DiskDrive.Manufacturer = mgmtObjWin32_DiskDrive("Manufacturer")
        win32_DiskDrive.MaxBlockSize = mgmtObjWin32_DiskDrive("MaxBlockSize")
        win32_DiskDrive.MaxMediaSize = mgmtObjWin32_DiskDrive("MaxMediaSize")
        win32_DiskDrive.MediaLoaded = mgmtObjWin32_DiskDrive("MediaLoaded")
        win32_DiskDrive.MediaType = mgmtObjWin32_DiskDrive("MediaType")
        win32_DiskDrive.MinBlockSize = mgmtObjWin32_DiskDrive("MinBlockSize")
        win32_DiskDrive.Model = mgmtObjWin32_DiskDrive("Model")
        win32_DiskDrive.Name = mgmtObjWin32_DiskDrive("Name")
        win32_DiskDrive.NeedsCleaning = mgmtObjWin32_DiskDrive("NeedsCleaning")
        win32_DiskDrive.NumberOfMediaSupported = mgmtObjWin32_DiskDrive("NumberOfMediaSupported")
        win32_DiskDrive.Partitions = mgmtObjWin32_DiskDrive("Partitions")
        win32_DiskDrive.PNPDeviceID = mgmtObjWin32_DiskDrive("PNPDeviceID")
        win32_DiskDrive.PowerManagementCapabilities = mgmtObjWin32_DiskDrive("PowerManagementCapabilities")
        win32_DiskDrive.PowerManagementSupported = mgmtObjWin32_DiskDrive("PowerManagementSupported")
        win32_DiskDrive.SCSIBus = mgmtObjWin32_DiskDrive("SCSIBus")
        win32_DiskDrive.SCSILogicalUnit = mgmtObjWin32_DiskDrive("SCSILogicalUnit")
        win32_DiskDrive.SCSIPort = mgmtObjWin32_DiskDrive("SCSIPort")
        win32_DiskDrive.SCSITargetId = mgmtObjWin32_DiskDrive("SCSITargetId")
        win32_DiskDrive.SectorsPerTrack = mgmtObjWin32_DiskDrive("SectorsPerTrack")
        ' Uses the same null-safe trim as GetDiskInfo, so Nothing stays Nothing and padding is
        ' removed.
        win32_DiskDrive.SerialNumber = CStr(mgmtObjWin32_DiskDrive("SerialNumber"))?.Trim()
        win32_DiskDrive.Signature = mgmtObjWin32_DiskDrive("Signature")
        win32_DiskDrive.Size = mgmtObjWin32_DiskDrive("Size")
        win32_DiskDrive.Status = mgmtObjWin32_DiskDrive("Status")
        win32_DiskDrive.StatusInfo = mgmtObjWin32_DiskDrive("StatusInfo")
        win32_DiskDrive.SystemCreationClassName = mgmtObjWin32_DiskDrive("SystemCreationClassName")
        win32_DiskDrive.SystemName = mgmtObjWin32_DiskDrive("SystemName")
        win32_DiskDrive.TotalCylinders = mgmtObjWin32_DiskDrive("TotalCylinders")
        win32_DiskDrive.TotalHeads = mgmtObjWin32_DiskDrive("TotalHeads")
        win32_DiskDrive.TotalSectors = mgmtObjWin32_DiskDrive("TotalSectors")
        win32_DiskDrive.TotalTracks = mgmtObjWin32_DiskDrive("TotalTracks")
        win32_DiskDrive.TracksPerCylinder = mgmtObjWin32_DiskDrive("TracksPerCylinder")
        ' Write to Win32_DiskDrive
        win32DiskDrives.Add(win32_DiskDrive)
      Next
      ' With no drives the list is empty, never Nothing.
      Return win32DiskDrives
    End Function
    'Gets Win32_DiskDriveToDiskPartition
    Shared Function GetDiskDriveToDiskPartition() As List(Of Win32DiskDriveToDiskPartition)
      ' get WMI access to disk information.
      Dim Win32DiskDriveToDiskPartitions As New List(Of Win32DiskDriveToDiskPartition) 'Holds Win32 Disk Partitions
      ' Each row of this association class links one disk drive to one of its partitions.
      Dim searcher As New ManagementObjectSearcher("root\cimv2", "select * from Win32_DiskDriveToDiskPartition")
      For Each row As ManagementObject In searcher.Get
        ' Write to DiskDrives List First as ManagementObject
        Dim mgmtObjWin32_DiskDriveToDiskPartition = row
        ' Write to Win32_DiskDriveToDiskPartitions
        Dim win32_DiskDriveToDiskPartition As New Win32DiskDriveToDiskPartition()
        ' Antecedent holds the WMI object path of the drive and Dependent holds the path of the
        ' partition; callers match on these strings.
        win32_DiskDriveToDiskPartition.Antecedent = mgmtObjWin32_DiskDriveToDiskPartition.Item("Antecedent")
        win32_DiskDriveToDiskPartition.Dependent = mgmtObjWin32_DiskDriveToDiskPartition.Item("Dependent")
        ' Write to Win32_DiskDriveToDiskPartitions
        Win32DiskDriveToDiskPartitions.Add(win32_DiskDriveToDiskPartition)
      Next
      ' Holds one entry per drive-partition link, so a drive with two partitions contributes two
      ' entries.
      Return Win32DiskDriveToDiskPartitions
    End Function
    'Win32 Disk Partitions
    Shared Function GetDiskPartitions() As List(Of Win32DiskPartition)
      ' get WMI access to disk information.
      Dim listOfDiskPartitions As New List(Of Win32DiskPartition) 'Holds Win32 Disk Partitions
      ' Enumerates every partition on every drive in a single query.
      Dim searcher As New ManagementObjectSearcher("root\cimv2", "select * from Win32_DiskPartition")
      For Each row As ManagementObject In searcher.Get
        ' Write to DiskDrives List First as ManagementObject
        Dim mgmtObjWin32_DiskPartition = row
        ' Write to Win32_DiskPartitions
        Dim win32_DiskPartition As New Win32DiskPartition()
        win32_DiskPartition.BlockSize = mgmtObjWin32_DiskPartition.Item("BlockSize")
        win32_DiskPartition.Bootable = mgmtObjWin32_DiskPartition.Item("Bootable")
        win32_DiskPartition.BootPartition = mgmtObjWin32_DiskPartition.Item("BootPartition")
        win32_DiskPartition.Caption = mgmtObjWin32_DiskPartition.Item("Caption")
        win32_DiskPartition.Description = mgmtObjWin32_DiskPartition.Item("Description")
        win32_DiskPartition.DeviceID = mgmtObjWin32_DiskPartition.Item("DeviceID")
        ' DiskIndex corresponds to Win32_DiskDrive.Index, which gives a second way to tie a
        ' partition to its drive besides the association rows.
        win32_DiskPartition.DiskIndex = mgmtObjWin32_DiskPartition.Item("DiskIndex")
        win32_DiskPartition.HiddenSectors = mgmtObjWin32_DiskPartition.Item("HiddenSectors")
        win32_DiskPartition.Index = mgmtObjWin32_DiskPartition.Item("Index")
        win32_DiskPartition.Name = mgmtObjWin32_DiskPartition.Item("Name")
        win32_DiskPartition.NumberOfBlocks = mgmtObjWin32_DiskPartition.Item("NumberOfBlocks")
        win32_DiskPartition.Size = mgmtObjWin32_DiskPartition.Item("Size")
        ' StartingOffset is the partition's offset in bytes from the start of the disk.
        win32_DiskPartition.StartingOffset = mgmtObjWin32_DiskPartition.Item("StartingOffset")
        ' Write to Win32_DiskPartitions
        listOfDiskPartitions.Add(win32_DiskPartition)
      Next
      Return listOfDiskPartitions
    End Function
    'Gets Win32_LogicalDiskToPartitions Closets Win32_DiskPartition to Win32_DiskDrives as they have the Antecedent field in common in their Associator Class Win32_DiskDriveToDiskPartition
    Shared Function GetLogicalDiskToPartition() As List(Of Win32LogicalDiskToPartition)
      Dim listOfLogicalDiskToPartitions As New List(Of Win32LogicalDiskToPartition)
      ' Each row links a partition (Antecedent) to the logical disk (Dependent) stored on it.
      Dim searcher As New ManagementObjectSearcher("root\cimv2", "select * from Win32_LogicalDiskToPartition")
      For Each row As ManagementObject In searcher.Get
        ' Despite its name, this variable holds the association row, not a partition.
        Dim mgmtObjWin32_DiskPartition = row
        'Write to Win32_DiskPartition
        Dim win32_LogicalDiskToPartition As New Win32LogicalDiskToPartition()
        ' Add Start and End Address for Reference
        win32_LogicalDiskToPartition.EndingAddress = mgmtObjWin32_DiskPartition.Item("EndingAddress")
        ' The two addresses are copied as they are; the Antecedent and Dependent paths are handed
        ' to ParseMappings on the next statement.
        win32_LogicalDiskToPartition.StartingAddress = mgmtObjWin32_DiskPartition.Item("StartingAddress")
        'Parse Mapping
        win32_LogicalDiskToPartition.ParseMappings(mgmtObjWin32_DiskPartition.Item("Antecedent"), mgmtObjWin32_DiskPartition.Item("Dependent"))
        'Write to Win32_DiskPartition
        listOfLogicalDiskToPartitions.Add(win32_LogicalDiskToPartition)
      Next
      ' Holds one entry per partition-to-logical-disk link, or is empty when WMI returns none.
      Return listOfLogicalDiskToPartitions
    End Function
    ''' <summary>
    ''' Parses Related Objects from MSFT_PhysicalDisk, MSFT_Partition and MSFT_Volume by generating a mapping between the Volume Name and the Disk Index
    ''' This function is important as it unifies the namespace of the DeviceID as it is different in each of the classes as the mgmtClass changes
    ''' </summary>
    ''' <returns></returns>
    Shared Function GetPartitionMapping() As List(Of LogicalPhysicalMap)
      Dim logicalPhysicalMaps As New List(Of LogicalPhysicalMap)
      ' The storage classes live in root\Microsoft\Windows\Storage rather than root\cimv2, so
      ' that scope is named here.
      Dim searcher As New ManagementObjectSearcher("root\Microsoft\Windows\Storage", "select * from MSFT_PhysicalDisk")
      ' Enumerates the physical disks in the storage namespace; the nested loops below follow
      ' associations from there.
      For Each physicalDisk As ManagementObject In searcher.Get
        ' GetRelated follows WMI associations from this disk to its MSFT_Partition objects.
        For Each partition As ManagementObject In physicalDisk.GetRelated("MSFT_Partition")
          ' A partition with no volume adds nothing, and a disk with three volumes adds three
          ' entries that share the same Physical value.
          For Each vol As ManagementObject In partition.GetRelated("MSFT_Volume")
            ' Pairs the volume Name with the disk's Index value, so callers can look up a disk
            ' from a volume.
            Dim tempMapping As New LogicalPhysicalMap With {
              .Logical = vol("Name"),
              .Physical = physicalDisk("Index")
            }
            ' Entries are added in enumeration order, so the list is not sorted by disk or volume.
            logicalPhysicalMaps.Add(tempMapping)
          Next
        Next
      Next
      ' Empty when there are no physical disks or none of them has a volume.
      Return logicalPhysicalMaps
    End Function

    'GetManufacturer
    Private Shared Function GetManufacturer(ByVal model As String) As String
      ' A null, empty or whitespace-only model gives Nothing, so the prefix checks below never see
      ' a null string.
      If String.IsNullOrWhiteSpace(model) Then
        Return Nothing
      End If
      ' IBM 
      If model.StartsWith("IBM", StringComparison.InvariantCultureIgnoreCase) Then
        ' Prefixes are matched without regard to case and checked in sequence, so the first match
        ' wins; for example, "ibm dtla-307030" gives "IBM".
        Return "IBM"
      End If
      ' WDC
      If model.StartsWith("WDC", StringComparison.InvariantCultureIgnoreCase) Then
        Return "WDC"
      End If
      ' Hitachi
      If model.StartsWith("Hitachi", StringComparison.InvariantCultureIgnoreCase) Then
        Return "Hitachi"
      End If
      If model.StartsWith("Fujitsu", StringComparison.InvariantCultureIgnoreCase) Then
        Return "Fujitsu"
      End If
      If model.StartsWith("Seagate", StringComparison.InvariantCultureIgnoreCase) Then
        Return "Seagate"
      End If
      ' Any model beginning with "ST" in any case matches, so "ST1000DM003" gives "ST"; "Seagate"
      ' is checked first and has a different second letter.
      If model.StartsWith("ST", StringComparison.InvariantCultureIgnoreCase) Then
        Return "ST"
      End If
      If model.StartsWith("Toshiba", StringComparison.InvariantCultureIgnoreCase) Then
        Return "Toshiba"
      End If
      If model.StartsWith("Maxtor", StringComparison.InvariantCultureIgnoreCase) Then
        Return "Maxtor"
      End If
      ' A model matching none of the listed prefixes, such as "XYZ 123", gives Nothing.
      Return Nothing
    End Function

  End Class

End Namespace
