Imports RENLAVO.Utilities.Extensions
Imports DrameVel.Devices

''' <summary>
''' Describes either a physical disk or one of its partitions. A failure in either constructor
''' leaves IsReady False instead of throwing, so callers must check IsReady before trusting the
''' other fields.
''' </summary>
Friend NotInheritable Class DeviceInfoItem
    Implements IDeviceInfo

   ''' <summary>
   ''' Disk IDs are the disk index plus one, which keeps 0 free to serve as the ParentID of
   ''' top-level disks.
   ''' </summary>
   Sub New(driveInfo As RENLAVO.Sources.Devices.Win32DiskDrive)
      Try
         Me._isready = True
         Me._id = driveInfo.Index + 1
         Me._parentId = 0
         Me._driveName = driveInfo.Index.ToString()
         Me._identity = driveInfo.Caption
         Me._type = driveInfo.InterfaceType
         Me._format = Me.mapFormat(driveInfo.MediaType)
         Me._deviceid = driveInfo.DeviceID
         ' Size is counted in 512-byte sectors, so 1,000,000 sectors gives 512,000,000 bytes.
         Me.Bytes = CLng(driveInfo.TotalSectors * 512L)

         Me._devicesortby = driveInfo.Index.ToString()
         ' A null InterfaceType throws inside mapDeviceType. The fields assigned above keep their
         ' values, but IsReady ends up False.
         Me._devicetype = Me.mapDeviceType(driveInfo.InterfaceType)

      Catch
         ' Fields assigned before the failure keep their values; the rest stay at their defaults.
         Me._isready = False
      End Try
   End Sub

   Sub New(id As Integer, logicalDriveInfo As RENLAVO.Sources.Devices.LogicalDriveInfo, part As RENLAVO.Sources.Devices.Win32LogicalDiskToPartition)
      Try
         Me._isready = True
         Me._id = id
         ' Adds one to the disk index so the value matches the disk item's ID and links the
         ' partition to its disk.
         Me._parentId = part.DiskID + 1
         Me._driveName = part.LogicalDisk(0)
         Me._identity = logicalDriveInfo.DriveInfo.VolumeLabel
         Me._type = Me.mapPartedType(logicalDriveInfo.DriveInfo.DriveType)
         Me._format = logicalDriveInfo.DriveInfo.DriveFormat
         Me._deviceid = logicalDriveInfo.DeviceID
         Me.Bytes = logicalDriveInfo.DriveInfo.TotalSize
         ' DeviceSortBy is never set for partitions, so it stays Nothing.
         Me._devicetype = DeviceKind.Partition
      Catch
         Me._isready = False
      End Try
   End Sub

   Private _id As Integer
   Public ReadOnly Property ID As Integer Implements IDeviceInfo.ID
      Get
         Return Me._id
      End Get
   End Property

   Private _parentId As Integer
   Public ReadOnly Property ParentID As Integer Implements IDeviceInfo.ParentID
      Get
         Return Me._parentId
      End Get
   End Property

   Private _driveName As String
   Public ReadOnly Property Drive As String Implements IDeviceInfo.Drive
      Get
         Return Me._driveName
      End Get
   End Property

   Private _identity As String
   Public ReadOnly Property Identity As String Implements IDeviceInfo.Identity
      Get
         Return Me._identity
      End Get
   End Property

   Private _type As String
   Public ReadOnly Property Type As String Implements IDeviceInfo.Type
      Get
         Return Me._type
      End Get
   End Property

   Private _format As String
   Public ReadOnly Property Format As String Implements IDeviceInfo.Format
      Get
         Return Me._format
      End Get
   End Property

   Private _size As Int64
   Public Property Bytes As Int64 Implements IDeviceInfo.Bytes
      Get
         Return Me._size
      End Get
      Set(value As Int64)
         Me._size = value
      End Set
   End Property

   Public ReadOnly Property Size As String Implements IDeviceInfo.Size
      Get
         Return Me._size.ToFormattedString(4)
      End Get
   End Property

   Private _deviceid As String
   Public ReadOnly Property DeviceID As String Implements IDeviceInfo.DeviceID
      Get
         Return Me._deviceid
      End Get
   End Property

   Private _devicesortby As String
   Public ReadOnly Property DeviceSortBy As String Implements IDeviceInfo.DeviceSortBy
      Get
         Return Me._devicesortby
      End Get
   End Property
   Private _devicetype As DeviceKind
   Public ReadOnly Property DeviceType As DeviceKind Implements IDeviceInfo.DeviceType
      Get
         Return Me._devicetype
      End Get
   End Property
   Private _isready As Boolean

   Public ReadOnly Property IsReady As Boolean Implements IDeviceInfo.IsReady
      Get
         Return Me._isready
      End Get
   End Property

   ''' <summary>
   ''' Case Else also catches values outside the DriveType enum.
   ''' </summary>
   Private Function mapPartedType(t As IO.DriveType) As String
      Select Case t
         Case IO.DriveType.Unknown : Return "Unknown"
         Case IO.DriveType.NoRootDirectory : Return "No root directory"
         Case IO.DriveType.Removable : Return "Removable"
         Case IO.DriveType.Fixed : Return "Fixed"
         Case IO.DriveType.Network : Return "Network Drive"
         Case IO.DriveType.CDRom : Return "CD/DVD"
         Case IO.DriveType.Ram : Return "Ram drive"
         Case Else : Return "Unknown"
      End Select
   End Function

   Public Overrides Function ToString() As String
      Return String.Format("{0}/{1}:[{2}] '{3}'", Me.ID, Me.ParentID, Me._driveName, Me.Identity)
   End Function

   ''' <summary>
   ''' Matching is by case-sensitive prefix. Null, blank or unrecognised text maps to "Unknown".
   ''' </summary>
   Private Function mapFormat(mediaType As String) As String
      If String.IsNullOrWhiteSpace(mediaType) Then
         Return "Unknown"
      ElseIf mediaType.StartsWith("Fixed") Then
         Return "Fixed"
      ElseIf mediaType.StartsWith("Removable") Then
         Return "Removable"
      ElseIf mediaType.StartsWith("External") Then
         Return "External"
      Else
         Return "Unknown"
      End If
   End Function

   Private Function mapDeviceType(interfaceType As String) As DeviceKind
      ' Upper-casing makes the match case-insensitive. A Nothing argument throws here.
      Select Case interfaceType.ToUpperInvariant()
         Case "USB", "SCSI" : Return DeviceKind.External
         Case "IDE" : Return DeviceKind.Internal
         Case Else : Return DeviceKind.Unknown
      End Select
   End Function
End Class
