Friend NotInheritable Class Ex01MetadataBuilder

  Public Shared Function BuildMetadata(series As RENLAVO.Utilities.DiscUtils.Ex01Stream) As Dictionary(Of Integer, Object)

    ' set 
    Dim es As New Dictionary(Of Integer, Object)

    ' created 
    If series.TargetTime <> Nothing Then
      es.Add(35, series.TargetTime)
    End If

    ' modified 
    If series.ActualTime <> Nothing Then
      es.Add(36, series.ActualTime)
    End If

    ' add items if available  

    If Not String.IsNullOrEmpty(series.Name) Then
      es.Add(37, series.Name)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.CaseNumber) Then
      es.Add(38, series.CaseNumber)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.EvidenceNumber) Then
      es.Add(39, series.EvidenceNumber)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.Examiner) Then
      es.Add(40, series.Examiner)
    End If

    ' set software 
    If Not String.IsNullOrEmpty(series.Application) Then
      es.Add(98, series.Application)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.AppVersion) Then
      es.Add(41, series.AppVersion)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.OSVersion) Then
      es.Add(42, series.OSVersion)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.Notes) Then
      es.Add(43, series.Notes)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.MD5Hash) Then
      es.Add(44, series.MD5Hash)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.SHA1Hash) Then
      es.Add(45, series.SHA1Hash)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.SHA256Hash) Then
      es.Add(99, series.SHA256Hash)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.SHA512Hash) Then
      es.Add(100, series.SHA512Hash)
    End If
    ' guid 
    If Not String.IsNullOrEmpty(series.Guid) Then
      es.Add(46, series.Guid)
    End If

    ' model 
    If Not String.IsNullOrEmpty(series.Model) Then
      es.Add(47, series.Model)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.SerialNumber) Then
      es.Add(48, series.SerialNumber)
    End If

    ' set 
    If Not String.IsNullOrEmpty(series.Label) Then
      es.Add(49, series.Label)
    End If

    ' numbers 
    If series.TotalSectors > 0 Then
      es.Add(51, series.TotalSectors)
    End If

    If series.HPASectors > 0 Then
      es.Add(52, series.HPASectors)
    End If

    If series.DCOSectors > 0 Then
      es.Add(53, series.DCOSectors)
    End If

    If series.RamSectors > 0 Then
      es.Add(54, series.RamSectors)
    End If

    If series.LogSector > 0 Then
      es.Add(55, series.LogSector)
    End If

    If series.BytesPerSector > 0 Then
      es.Add(56, series.BytesPerSector)
    End If

    ' set values 
    es.Add(57, series.Compression.ToString)
    es.Add(58, series.Granularity.ToString)

    es.Add(59, Ex01MetadataBuilder.GetWriteBlockerText(series.WriteBlocker))
    es.Add(60, Ex01MetadataBuilder.GetDriveTypeText(series.DriveType))
    es.Add(61, series.IsPhysicalDisk.ToString)

    ' message 
    Return es

  End Function
  '
  ' drive type text 
  Private Shared Function GetDriveTypeText(diskitem As RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType) As String
    Select Case diskitem
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.CDROM : Return DriveTypeResources.GetCdRomText
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.Fixed : Return DriveTypeResources.GetFixedDiskText
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.LogicalEvidence : Return DriveTypeResources.GetResourceTextN
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.Palm : Return DriveTypeResources.GetResourceTextO
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.RAMDisk : Return DriveTypeResources.GetResourceTextR
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.Removable : Return DriveTypeResources.GetResourceTextT
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.Detachable : Return DriveTypeResources.GetRemovableText
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.Memory : Return DriveTypeResources.GetResourceTextK
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.DeviceInfoDriveType.Unknown : Return DriveTypeResources.GetUnknownDriveText
      Case Else : Return DriveTypeResources.GetUnknownDriveText
    End Select
  End Function

  '
  ' write blocker text 
  Private Shared Function GetWriteBlockerText(blocktype As RENLAVO.Utilities.DiscUtils.Ex01Stream.CaseDataWriteBlocker) As String
    Select Case blocktype
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.CaseDataWriteBlocker.Tableau : Return DriveTypeResources.GetResourceTextL
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.CaseDataWriteBlocker.FastBloc : Return DriveTypeResources.GetResourceTextV
      Case RENLAVO.Utilities.DiscUtils.Ex01Stream.CaseDataWriteBlocker.Unknown : Return DriveTypeResources.GetUnknownDriveText
      Case Else : Return DriveTypeResources.GetUnknownDriveText
    End Select
  End Function

End Class
