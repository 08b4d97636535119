' Builds a dictionary of drive properties for a disk stream, keyed by fixed integer codes.
' CollectDriveInfo classifies the stream's path with GetPathKind. It then reads either
' physical-drive details, plus manufacturer data from Win32Devices looked up by drive number, or
' logical-volume details. Drive type values are turned into localized text by GetDriveTypeText,
' which reads DriveTypeResources. Null or empty strings are skipped, so callers must expect keys
' to be absent; the size, drive type text and (for physical drives) the virtual flag are added
' unconditionally in their branch.
Imports System.IO
Imports RENLAVO.Sources.Devices
Imports RENLAVO.Sources.Streams

Partial Friend NotInheritable Class DiskInfoCollector

    ''' <summary>
    ''' Returns a new dictionary on each call. Physical paths fill keys 62–72 and 101–103, and
    ''' logical paths fill keys 73–78. A null or empty path gives DiskPathKind.None, which matches
    ''' no Case, so the result is empty. Each key is added at most once per branch, so
    ''' Dictionary.Add never meets a duplicate here.
    ''' </summary>
    Public Shared Function CollectDriveInfo(stream As RENLAVO.Utilities.DiscUtils.DiskStream) As Dictionary(Of Integer, Object)
        Dim result As New Dictionary(Of Integer, Object)
        Dim physicalInfo As RENLAVO.Utilities.DiscUtils.PhysicalDriveInfo
        Dim logicalInfo As LogicalDriveInfo
        Dim diskInfo As Win32DiskDriveInfo

        Select Case GetPathKind(stream.FilePath)
            Case DiskPathKind.Physical
                physicalInfo = New RENLAVO.Utilities.DiscUtils.PhysicalDriveInfo(stream.FilePath)
                If Not String.IsNullOrEmpty(physicalInfo.Name) Then
                    result.Add(62, physicalInfo.Name)
                End If
                If Not String.IsNullOrEmpty(physicalInfo.Win32Name) Then
                    result.Add(63, physicalInfo.Win32Name)
                End If
                result.Add(64, physicalInfo.TotalSize)
                result.Add(65, GetDriveTypeText(physicalInfo.DriveType))
                If Not String.IsNullOrEmpty(physicalInfo.InterfaceType) Then
                    result.Add(66, physicalInfo.InterfaceType)
                End If
                If Not String.IsNullOrEmpty(physicalInfo.PNPDeviceID) Then
                    result.Add(67, physicalInfo.PNPDeviceID)
                End If
                If Not String.IsNullOrEmpty(physicalInfo.SerialNumber) Then
                    result.Add(72, physicalInfo.SerialNumber)
                End If
                If Not String.IsNullOrEmpty(physicalInfo.Vendor) Then
                    result.Add(68, physicalInfo.Vendor)
                End If
                If Not String.IsNullOrEmpty(physicalInfo.Product) Then
                    result.Add(69, physicalInfo.Product)
                End If
                If Not String.IsNullOrEmpty(physicalInfo.Revision) Then
                    result.Add(70, physicalInfo.Revision)
                End If

                ' A second source of identity data, looked up by the drive number read above. Its
                ' serial number goes under key 103, separate from the key 72 entry, so both can
                ' appear in the result.
                diskInfo = Win32Devices.GetDiskInfo(physicalInfo.DriveNumber)
                If Not String.IsNullOrEmpty(diskInfo.Manufacturer) Then
                    result.Add(101, diskInfo.Manufacturer)
                End If
                If Not String.IsNullOrEmpty(diskInfo.SerialNumber) Then
                    result.Add(103, diskInfo.SerialNumber)
                End If
                If Not String.IsNullOrEmpty(diskInfo.FirmwareRevision) Then
                    result.Add(102, diskInfo.FirmwareRevision)
                End If
                ' The flag is stored as the text "True" or "False", while TotalSize is stored as a
                ' number.
                result.Add(71, physicalInfo.IsVirtual.ToString())

            Case DiskPathKind.Logical
                logicalInfo = New LogicalDriveInfo(stream.FilePath)
                If Not String.IsNullOrEmpty(logicalInfo.DriveInfo.DriveFormat) Then
                    result.Add(73, logicalInfo.DriveInfo.DriveFormat)
                End If
                result.Add(74, GetDriveTypeText(logicalInfo.DriveInfo.DriveType))
                If Not String.IsNullOrEmpty(logicalInfo.DriveInfo.Name) Then
                    result.Add(75, logicalInfo.DriveInfo.Name)
                End If
                If Not String.IsNullOrEmpty(logicalInfo.DeviceID) Then
                    result.Add(76, logicalInfo.DeviceID)
                End If
                result.Add(77, logicalInfo.DriveInfo.TotalSize)
                If Not String.IsNullOrEmpty(logicalInfo.DriveInfo.VolumeLabel) Then
                    result.Add(78, logicalInfo.DriveInfo.VolumeLabel)
                End If
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Classifies by prefix only. Any non-empty path that does not start with the resource-provided
    ''' prefix counts as logical, including a malformed one. StartsWith with a single string
    ''' argument uses culture-sensitive comparison.
    ''' </summary>
    Private Shared Function GetPathKind(path As String) As DiskPathKind
        If String.IsNullOrEmpty(path) Then
            Return DiskPathKind.None
        ElseIf path.StartsWith(StringResources2.GetString(-1982297092)) Then
            Return DiskPathKind.Physical
        Else
            Return DiskPathKind.Logical
        End If
    End Function

    ''' <summary>
    ''' Covers every System.IO.DriveType member. The trailing return handles values outside the
    ''' enum, such as a cast integer, so every input maps to some text.
    ''' </summary>
    Private Shared Function GetDriveTypeText(driveType As DriveType) As String
        Select Case driveType
            Case DriveType.CDRom
                Return DriveTypeResources.GetCdRomText()
            Case DriveType.Fixed
                Return DriveTypeResources.GetFixedDiskText()
            Case DriveType.Network
                Return DriveTypeResources.GetNetworkText()
            Case DriveType.NoRootDirectory
                Return DriveTypeResources.GetNoRootDirectoryText()
            Case DriveType.Ram
                Return DriveTypeResources.GetRamDiskText()
            Case DriveType.Removable
                Return DriveTypeResources.GetRemovableText()
            Case DriveType.Unknown
                Return DriveTypeResources.GetUnknownDriveText()
        End Select

        Return DriveTypeResources.GetUnknownDriveText()
    End Function

End Class
