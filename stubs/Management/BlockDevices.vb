' Stand-in for the WMI provider of disks: builds Win32_DiskDrive, Win32_DiskPartition and Win32_DiskDriveToDiskPartition instances from this machine's /sys/block.

Friend Module BlockDevices

    ''' <summary>
    ''' /sys/block, or the sys/block of the folder that DEVICES_ROOT names, which then stands for
    ''' the machine's root (its dev/ holds the files standing in for the disks).
    ''' </summary>
    Private ReadOnly Property SysBlock As String
        Get
            Return IO.Path.Combine(If(Environment.GetEnvironmentVariable("DEVICES_ROOT"), "/"), "sys/block")
        End Get
    End Property

    <DllImport("libc", SetLastError:=True)>
    Private Function readlink(path As String, buffer As Byte(), size As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The instances of className, or of every class when className is Nothing. Disks are the
    ''' entries of /sys/block that have a device behind them (not loop, RAM or mapper devices), in
    ''' name order, Index counting from 0; a disk's DeviceID is \\.\PHYSICALDRIVE and its Index, as on
    ''' Windows, which DiskStream opens as the device file /dev/name. A partition is "Disk #n,
    ''' Partition #m", m counting its disk's partitions from 0. Win32_LogicalDisk stands for a
    ''' volume with a drive letter, which Linux does not give, so there are no logical disks and no
    ''' Win32_LogicalDiskToPartition links; the mounted volumes are what DriveInfo lists.
    ''' </summary>
    Friend Function GetInstances(className As String) As List(Of ManagementObject)
        Dim instances As New List(Of ManagementObject)
        If Not Directory.Exists(SysBlock) Then Return instances
        Dim host As String = Environment.MachineName
        Dim disks As List(Of String) = Directory.GetDirectories(SysBlock).Where(Function(disk) Directory.Exists(IO.Path.Combine(disk, "device"))).OrderBy(Function(disk) IO.Path.GetFileName(disk), StringComparer.Ordinal).ToList()

        For diskIndex As Integer = 0 To disks.Count - 1
            Dim disk As String = disks(diskIndex)
            Dim name As String = IO.Path.GetFileName(disk)
            Dim sectorSize As ULong = CULng(ReadNumber(disk, "queue/logical_block_size", 512))
            ' /sys counts sizes and starts in 512-byte units, whatever the sector size.
            Dim size As ULong = CULng(ReadNumber(disk, "size", 0)) * 512UL
            Dim link As String = ReadLink(disk)
            Dim partitions As List(Of String) = Directory.GetDirectories(disk).Where(Function(part) File.Exists(IO.Path.Combine(part, "partition"))).OrderBy(Function(part) ReadNumber(part, "partition", 0)).ToList()

            Dim deviceID As String = "\\.\PHYSICALDRIVE" & diskIndex
            Dim drive As New ManagementObject("Win32_DiskDrive", ObjectPath(host, "Win32_DiskDrive", deviceID))
            drive("DeviceID") = deviceID
            drive("Name") = deviceID
            drive("Index") = CUInt(diskIndex)
            drive("Caption") = If(ReadText(disk, "device/model"), name)
            drive("Model") = drive("Caption")
            drive("Manufacturer") = ReadText(disk, "device/vendor")
            drive("SerialNumber") = If(ReadText(disk, "device/serial"), ReadText(disk, "serial"))
            drive("FirmwareRevision") = If(ReadText(disk, "device/rev"), ReadText(disk, "device/firmware_rev"))
            drive("InterfaceType") = If(link.Contains("/usb"), "USB", If(link.Contains("/ata"), "IDE", "SCSI"))
            drive("MediaType") = If(ReadText(disk, "removable") = "1", "Removable Media", If(link.Contains("/usb"), "External hard disk media", "Fixed hard disk media"))
            drive("MediaLoaded") = size > 0UL
            drive("Size") = size
            drive("BytesPerSector") = CUInt(sectorSize)
            drive("TotalSectors") = size \ sectorSize
            drive("Partitions") = CUInt(partitions.Count)
            instances.Add(drive)

            For partitionIndex As Integer = 0 To partitions.Count - 1
                Dim part As String = partitions(partitionIndex)
                Dim partitionID As String = String.Format("Disk #{0}, Partition #{1}", diskIndex, partitionIndex)
                Dim partition As New ManagementObject("Win32_DiskPartition", ObjectPath(host, "Win32_DiskPartition", partitionID))
                partition("DeviceID") = partitionID
                partition("Name") = partitionID
                partition("Caption") = partitionID
                partition("DiskIndex") = CUInt(diskIndex)
                partition("Index") = CUInt(partitionIndex)
                partition("BlockSize") = sectorSize
                partition("StartingOffset") = CULng(ReadNumber(part, "start", 0)) * 512UL
                partition("Size") = CULng(ReadNumber(part, "size", 0)) * 512UL
                partition("NumberOfBlocks") = CULng(partition("Size")) \ sectorSize
                instances.Add(partition)

                Dim diskToPartition As New ManagementObject("Win32_DiskDriveToDiskPartition", Nothing)
                diskToPartition("Antecedent") = drive.Path
                diskToPartition("Dependent") = partition.Path
                instances.Add(diskToPartition)
            Next
        Next

        If className Is Nothing Then Return instances
        Return instances.Where(Function(instance) String.Equals(instance.ClassName, className, StringComparison.OrdinalIgnoreCase)).ToList()
    End Function

    ''' <summary>
    ''' WMI's path form, with backslashes and quotes in the key escaped.
    ''' </summary>
    Private Function ObjectPath(host As String, className As String, deviceID As String) As String
        Return String.Format("\\{0}\root\cimv2:{1}.DeviceID=""{2}""", host, className, deviceID.Replace("\", "\\").Replace("""", "\"""))
    End Function

    ''' <summary>
    ''' The trimmed text of a /sys attribute, or Nothing where the device has none.
    ''' </summary>
    Private Function ReadText(folder As String, attribute As String) As String
        Dim file As String = IO.Path.Combine(folder, attribute)
        If Not IO.File.Exists(file) Then Return Nothing
        Dim text As String = IO.File.ReadAllText(file).Trim()
        Return If(text.Length = 0, Nothing, text)
    End Function

    Private Function ReadNumber(folder As String, attribute As String, fallback As Long) As Long
        Dim value As Long
        If Long.TryParse(ReadText(folder, attribute), value) Then Return value
        Return fallback
    End Function

    ''' <summary>
    ''' Where /sys/block's entry points, e.g. ../devices/pci0000:00/…/usb2/…/block/sdb, which tells
    ''' the bus the disk hangs on.
    ''' </summary>
    Private Function ReadLink(path As String) As String
        Dim buffer(4095) As Byte
        Dim length As Long = readlink(path, buffer, New IntPtr(buffer.Length)).ToInt64()
        Return If(length > 0, Encoding.UTF8.GetString(buffer, 0, CInt(length)), String.Empty)
    End Function

End Module
