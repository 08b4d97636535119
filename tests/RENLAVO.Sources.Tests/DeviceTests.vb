''' <summary>
''' WMI answers through stubs/Management from this machine's /sys/block and /proc/mounts.
''' </summary>
Public Class DeviceTests

    <Fact>
    Public Sub DisksPartitionsAndDrivesAreThisMachines()
        Dim disks As List(Of String) = Directory.GetDirectories("/sys/block").Where(Function(disk) Directory.Exists(Path.Combine(disk, "device"))).Select(Function(disk) Path.GetFileName(disk)).OrderBy(Function(name) name, StringComparer.Ordinal).ToList()
        Dim drives As List(Of Win32DiskDrive) = Win32Devices.GetDiskDrives()

        Assert.Equal(drives.Where(Function(drive) PhysicalDriveInfo.GetLength("/dev/" & disks(CInt(drive.Index))) > 0).Select(Function(drive) drive.DeviceID), PhysicalDriveInfo.GetDrives().Select(Function(drive) drive.Win32Name))
        For Each drive As Win32DiskDrive In drives
            Dim sysBlock As String = Path.Combine("/sys/block", disks(CInt(drive.Index)))
            Assert.Equal(CULng(File.ReadAllText(Path.Combine(sysBlock, "size"))) * 512UL, drive.Size)
            ' A sandbox may refuse to open the device file even to root; the drive is then in error.
            Dim info As New PhysicalDriveInfo(drive.DeviceID)
            Assert.Equal(drive.DeviceID, info.Win32Name)
            Assert.Equal(If(PhysicalDriveInfo.GetLength("/dev/" & disks(CInt(drive.Index))) < 0, 0L, CLng(drive.Size)), info.TotalSize)
            Assert.Equal(SourceType.DiskStream, SourceIdentifier.GetSourceType(drive.DeviceID))
            Assert.Equal(drive.Model, Win32Devices.GetDiskInfo(CInt(drive.Index)).Model)
            Assert.Equal(CUInt(Directory.GetDirectories(sysBlock).Count(Function(part) File.Exists(Path.Combine(part, "partition")))), drive.Partitions)
        Next
        Assert.Null(Win32Devices.GetDiskInfo(drives.Count))
        Assert.Equal(drives.Sum(Function(drive) CInt(drive.Partitions)), Win32Devices.GetDiskPartitions().Count)
        Assert.Equal(drives.Sum(Function(drive) CInt(drive.Partitions)), Win32Devices.GetDiskDriveToDiskPartition().Count)

        Assert.Contains(Devices.LogicalDriveInfo.GetDrives(), Function(drive) drive.DriveInfo.Name = "/" AndAlso drive.DriveInfo.TotalSize > 0)
    End Sub

    ''' <summary>
    ''' DiskStream opens a drive's device file, or a file standing in for a drive.
    ''' </summary>
    <Fact>
    Public Sub DriveLengthIsReadOrMinusOne()
        Dim standIn As String = Path.GetTempFileName()
        Try
            File.WriteAllBytes(standIn, New Byte(1048575) {})
            Assert.Equal(1048576L, PhysicalDriveInfo.GetLength(standIn))
            Assert.Equal(-1L, PhysicalDriveInfo.GetLength(standIn & ".missing"))
        Finally
            File.Delete(standIn)
        End Try
    End Sub

End Class
