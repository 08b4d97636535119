Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Namespace DiscUtils
''' <summary>
''' Contains information about a physical hard drive.
''' </summary>
Public Class PhysicalDriveInfo

#Region "Events"
#End Region ' Events

#Region "Constants"
#End Region ' Constants

#Region "Enumerations"
#End Region ' Enumerations

#Region "Event Argument Classes"
#End Region ' Event Argument Classes

#Region "Structures"
#End Region ' Structures

#Region "Member Variables"

    Private m_DiskName As String = String.Empty
    Private m_InterfaceType As String = String.Empty
    Private m_PNPDeviceID As String = String.Empty
    Private m_Vendor As String = String.Empty
    Private m_Product As String = String.Empty
    Private m_Revision As String = String.Empty
    Private m_Win32Name As String = String.Empty
    Private m_SerialNumber As String = String.Empty
    Private m_DiskNumber As Integer
    Private m_IsVirtual As Boolean
    Private m_IsError As Boolean
    Private m_DriveType As DriveType = DriveType.Unknown
    Private m_TotalSize As Long

#End Region ' Member Variables

#Region "Constructors"

    ''' <summary>
    ''' Creates a new physical drive info object for the drive path.
    ''' </summary>
    ''' <param name="driveName">Specifies the drive path to get the information for</param>
    Public Sub New(ByVal driveName As String)

        If String.IsNullOrEmpty(driveName) Then Throw New ArgumentNullException("driveName")
        m_DiskName = driveName
        ' "\\.\PHYSICALDRIVE" is 17 characters long, so the rest is the disk number. For example,
        ' "\\.\PHYSICALDRIVE2" gives Name "2". If the number cannot be parsed, TryParse leaves 0
        ' and Name becomes "0".
        If m_DiskName.StartsWith("\\.\PHYSICALDRIVE", StringComparison.Ordinal) Then
            Integer.TryParse(m_DiskName.Substring(17), m_DiskNumber)
            m_Win32Name = m_DiskName
            m_DiskName = m_DiskNumber
        End If
        ' A one-character name such as "3" is taken as a disk number and turned into a device
        ' path. For the prefixed form, Win32Name has already been set above.
        If Name.Length = 1 Then
            m_Win32Name = "\\.\PHYSICALDRIVE" & m_DiskName
        End If
        UpdateInfo()
    End Sub

#End Region ' Constructors

#Region "Properties"

    ''' <summary>
    ''' Gets the name of the physical drive.
    ''' </summary>
    ''' <value>The name of the physical drive.</value>
    Public ReadOnly Property Name() As String
        Get
            Return m_DiskName
        End Get
    End Property

    ''' <summary>
    ''' Gets the number of the physical drive, e.g. 2 for "\\.\PHYSICALDRIVE2".
    ''' </summary>
    ''' <value>The number of the physical drive.</value>
    Public ReadOnly Property DriveNumber() As Integer
        Get
            Return m_DiskNumber
        End Get
    End Property

    ''' <summary>
    ''' Gets the Win32 name of the physical drive.
    ''' </summary>
    ''' <value>The Win32 name of the physical drive.</value>
    Public ReadOnly Property Win32Name() As String
        Get
            Return m_Win32Name
        End Get
    End Property

    ''' <summary>
    ''' Gets the total size of the disk in bytes.
    ''' </summary>
    ''' <value>The total size of the disk in bytes.</value>
    Public ReadOnly Property TotalSize() As Long
        Get
            Return m_TotalSize
        End Get
    End Property

    ''' <summary>
    ''' Gets the drive type.
    ''' </summary>
    ''' <value>The DriveType object representing the type of drive.</value>
    Public ReadOnly Property DriveType() As DriveType
        Get
            Return m_DriveType
        End Get
    End Property

    ''' <summary>
    ''' Gets the interface type of the physical drive.
    ''' </summary>
    ''' <value>The interface type of the physical drive.</value>
    Public ReadOnly Property InterfaceType() As String
        Get
            Return m_InterfaceType
        End Get
    End Property

    ''' <summary>
    ''' Gets the plug and play device ID.
    ''' </summary>
    ''' <value>The plug and play device ID.</value>
    Public ReadOnly Property PNPDeviceID() As String
        Get
            Return m_PNPDeviceID
        End Get
    End Property

    ''' <summary>
    ''' Gets the vendor of the physical driver.
    ''' </summary>
    ''' <value>The vendor of the physical drive.</value>
    Public ReadOnly Property Vendor() As String
        Get
            Return m_Vendor
        End Get
    End Property

    ''' <summary>
    ''' Gets the product name.
    ''' </summary>
    ''' <value>The product name.</value>
    Public ReadOnly Property Product() As String
        Get
            Return m_Product
        End Get
    End Property

    ''' <summary>
    ''' Gets the revision of the physical drive.
    ''' </summary>
    ''' <value>The revision of the physical drive.</value>
    Public ReadOnly Property Revision() As String
        Get
            Return m_Revision
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the physical drive is in error.
    ''' </summary>
    ''' <value>True if the drive is in error state.</value>
    Public ReadOnly Property IsError() As Boolean
        Get
            Return m_IsError
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the physical drive is virtual.
    ''' </summary>
    ''' <value>True if the drive is virtual.</value>
    Public ReadOnly Property IsVirtual() As Boolean
        Get
            Return m_IsVirtual
        End Get
    End Property

    ''' <summary>
    ''' Gets the serial number of the physical drive.
    ''' </summary>
    ''' <value>The serial number of the physical drive.</value>
    Public ReadOnly Property SerialNumber() As String
        Get
            Return m_SerialNumber
        End Get
    End Property

#End Region ' Properties

#Region "Methods"

    ''' <summary>
    ''' Retreives the physical drives on the system.
    ''' </summary>
    ''' <returns>Returns an array of PhysicalDriveInfo objects to represent the physical drives.</returns>
    Public Shared Function GetDrives() As PhysicalDriveInfo()
        ' Indexes 0 to 31 are probed. A failure to open one index is swallowed so that gaps or
        ' access errors do not stop the scan. Drives reporting zero length are skipped.
        Dim strDiskName As String
        Dim listDrives As New List(Of String)
        Dim iDriveIndex As Integer = 0
        Do
            Try
                strDiskName = "\\.\PHYSICALDRIVE" & iDriveIndex
                Using objStream As New DiskStream(strDiskName)
                    If objStream.Length > 0 Then listDrives.Add(strDiskName)
                End Using
            Catch exError As Exception

            End Try
            iDriveIndex = iDriveIndex + 1
        Loop While iDriveIndex <= 31

        ' With no drives found this gives an empty array.
        Dim arrPhysicalDrives(listDrives.Count - 1) As PhysicalDriveInfo
        For i As Integer = 0 To listDrives.Count - 1
            arrPhysicalDrives(i) = New PhysicalDriveInfo(listDrives(i))
        Next

        Return arrPhysicalDrives
    End Function

    ''' <summary>
    ''' Gets the length of a disk.
    ''' </summary>
    ''' <param name="deviceID">Specifies the device path of the disk, e.g. "\\.\PHYSICALDRIVE0".</param>
    ''' <returns>The length of the disk in bytes, or -1 if it cannot be opened.</returns>
    Public Shared Function GetLength(ByVal deviceID As String) As Long
        Try
            Using objStream As New DiskStream(deviceID)
                Return objStream.Length
            End Using
        Catch exError As Exception
            Return -1L
        End Try
    End Function

    ''' <summary>
    ''' Updates the physical drive information.
    ''' </summary>
    Private Sub UpdateInfo()
        ' If the disk cannot be opened, IsError is set and the registry lookup is skipped. Vendor,
        ' product and the other fields then stay empty, and DriveType stays Unknown.
        Try
            Using objStream As New DiskStream(m_Win32Name)
                m_TotalSize = objStream.Length
            End Using
        Catch exError As Exception
            m_IsError = True
            Exit Sub
        End Try

        ObtainDriveInfo()

    End Sub

    ''' <summary>
    ''' Obtains drive information from the registry.
    ''' </summary>
    Private Sub ObtainDriveInfo()

        ' The value is looked up by Name under one fixed device-map key, opened read-only. A
        ' missing key or value leaves PNPDeviceID empty.
        Dim objKey As RegistryKey = Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\Scsi\Scsi Port 0\Scsi Bus 0\Target Id 0\Logical Unit Id 0", False)
        If objKey Is Nothing = False Then
            If objKey.GetValue(m_DiskName) IsNot Nothing Then m_PNPDeviceID = objKey.GetValue(m_DiskName).ToString()
            objKey.Close()
        End If

        ' Without an ID there is nothing to parse, so every descriptive field stays empty.
        If String.IsNullOrEmpty(m_PNPDeviceID) Then
            m_DriveType = DriveType.Unknown
            Exit Sub
        End If

        ' The virtual flag and serial number come from the raw ID, before the character
        ' replacement further down.
        m_IsVirtual = Me.DoesPNPIDContainVirtualDrive(m_PNPDeviceID)
        m_SerialNumber = Me.GetSerialNumber(m_PNPDeviceID)

        ' Group 1 runs to the first backslash, group 3 follows the last one, and group 2 is
        ' everything between. For example, "IDE\DiskX_1.0\5&1" gives "IDE", "DiskX_1.0" and "5&1".
        Dim objRegExPNPID As New Regex("(.*?)\\(.*)\\(.*)$", RegexOptions.IgnoreCase)
        Dim strID As String = String.Empty
        Dim strSerial As String = String.Empty
        Dim objMatch As Match

        objMatch = objRegExPNPID.Match(m_PNPDeviceID)
        If objMatch.Success Then
            m_InterfaceType = objMatch.Groups(1).Value
            strID = objMatch.Groups(2).Value
            strSerial = objMatch.Groups(3).Value

            ' Each field ends at the next "&" or at the end, and underscores become spaces. For
            ' example, "Ven_Foo_Bar&Prod_X" gives Vendor "Foo Bar".
            Dim regExVendor As New Regex("Ven_(.*?)(?=&|$)", RegexOptions.IgnoreCase)
            Dim objMatchVendor As Match = regExVendor.Match(strID)
            If objMatchVendor.Success Then
                m_Vendor = objMatchVendor.Groups(1).Value.Replace("_"c, " "c)
            End If

            Dim regExProduct As New Regex("Prod_(.*?)(?=&|$)", RegexOptions.IgnoreCase)
            Dim objMatchProduct As Match = regExProduct.Match(strID)
            If objMatchProduct.Success Then
                m_Product = objMatchProduct.Groups(1).Value.Replace("_"c, " "c)
            End If

            Dim regExRevision As New Regex("Rev_(.*?)(?=&|$)", RegexOptions.IgnoreCase)
            Dim objMatchRevision As Match = regExRevision.Match(strID)
            If objMatchRevision.Success Then
                m_Revision = objMatchRevision.Groups(1).Value.Replace("_"c, " "c)
            End If
        End If

        ' Any character other than letters, digits, backslash and _ . & { } ( ) becomes "_", so
        ' the stored ID can differ from the registry value.
        m_PNPDeviceID = Regex.Replace(m_PNPDeviceID, "[^\\a-zA-Z0-9_.&{}()]", "_")

        ' For IDE, the ID split on underscores overrides the Prod_ and Rev_ results. "DiskX_1.0"
        ' gives Product "DiskX" and Revision "1.0". Three parts such as "Disk_X_1.0" give Product
        ' "X" and Revision "1.0".
        Select Case m_InterfaceType.ToUpperInvariant()
            Case "IDE"
                m_DriveType = DriveType.Fixed
                If String.IsNullOrEmpty(strID) Then Exit Sub
                Dim arrParts As New List(Of String)(strID.Split(New Char() {"_"c}, StringSplitOptions.RemoveEmptyEntries))
                Select Case arrParts.Count
                    Case Is = 1
                        m_Product = arrParts(0)
                    Case Is = 2
                        m_Product = arrParts(0)
                        m_Revision = arrParts(1)
                    Case Is = 3
                        m_Product = arrParts(1)
                        m_Revision = arrParts(2)
                    Case Is > 3
                        m_Product = arrParts(0)
                        m_Revision = arrParts(arrParts.Count - 1)
                End Select
                If String.IsNullOrEmpty(strSerial) Then Exit Sub
                Dim arrSerials As New List(Of String)(strSerial.Split(New Char() {"&"c}, StringSplitOptions.RemoveEmptyEntries))
            Case "USBSTOR"
                m_InterfaceType = "USB"
                m_DriveType = DriveType.Removable
            Case "SCSI"
                m_DriveType = DriveType.Fixed
            ' This sets a fixed vendor text that replaces any vendor parsed from the ID.
            Case "FD"
                m_DriveType = DriveType.Fixed
                m_IsVirtual = True
                m_Vendor = "Virtual Disk"
            Case Else
                m_DriveType = DriveType.Unknown
        End Select
    End Sub

    ''' <summary>
    ''' Determained whether the specified plug and play id contains a virtual drive name.
    ''' </summary>
    ''' <param name="strPNPID">Specifies the plug and play device id to verify.</param>
    ''' <returns>True if the pnp id contains a virtual drive name; otherwise false.</returns>
    Private Function DoesPNPIDContainVirtualDrive(ByVal strPNPID As String) As Boolean

        ' The ID is lowercased so the substring checks ignore case. A match anywhere in the ID
        ' counts.
        strPNPID = strPNPID.ToLowerInvariant()

        If strPNPID.Contains("virtual") = True Then Return True
        If strPNPID.Contains("msft") Then Return True
        If strPNPID.Contains("vmware") = True Then Return True
        If strPNPID.Contains("vbox") = True Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Parses the serial number from the plug and play id.
    ''' </summary>
    ''' <param name="strPNPID">Specifies the plug and play device id to parse.</param>
    ''' <returns>The serial number of the drive or String.Empty if none appears to be valid.</returns>
    Private Function GetSerialNumber(ByVal strPNPID As String) As String
        Dim strSerial As String = String.Empty
        Dim strRet As String = String.Empty

        ' The serial is the text after the last backslash, taken only when that backslash is past
        ' index 3.
        Dim iIndex As Integer = strPNPID.LastIndexOf("\")
        If iIndex > 3 Then strSerial = strPNPID.Substring(iIndex + 1)

        If String.IsNullOrEmpty(strSerial) = True Then Return String.Empty
        ' A candidate that contains "_" is treated as not being a serial number.
        If strSerial.Contains("_") = True Then Return String.Empty

        Try
            ' Any conversion failure gives an empty serial instead of an exception.
            strRet = BitConverter.ToAnsiString(BitConverter.ToByteArray(strSerial), 1252).Trim()
        Catch exError As Exception
            Return String.Empty
        End Try

        Return strRet
    End Function

#End Region ' Methods

#Region "Event Methods"
#End Region ' Event Methods

#Region "Event Handlers"
#End Region ' Event Handlers

End Class
'EndClass - PhysicalDriveInfo
End Namespace
