' Describes one physical disk, built from a name like "PHYSICALDRIVE0" or a bare number. The
' constructor normalizes the name. FetchPnPDeviceID then opens a DiskStream to read the size. Only
' if that succeeds does FetchDeviceInfoFromRegistry read a PnP device ID from the registry and
' parse the interface, vendor, product, revision, serial number, virtual flag and drive type from
' it. Every field is filled once during construction and then exposed through read-only
' properties. GetDrives probes 32 drive numbers and builds an instance for each disk that opens
' with a positive length.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Management
Imports Microsoft.Win32
Imports RENLAVO.Sources.Streams

Namespace Devices
''' <summary>
''' Disk drive information
''' </summary>
''' <remarks>
''' </remarks>
Public Class PhysicalDriveInfo
    ''' <summary>
    ''' Starts as the caller's name, but the constructor replaces it with the number text when the
    ''' name begins with PHYSICALDRIVE.
    ''' </summary>
    Private ReadOnly _name As String = String.Empty ' physical drive name like "PHYSICALDRIVE0"
    Private _interfaceType As String = String.Empty
    Private _pnpDeviceID As String = String.Empty
    Private _vendor As String = String.Empty
    Private _product As String = String.Empty
    Private _revision As String = String.Empty
    Private ReadOnly _win32Name As String = String.Empty ' ex. "\\.\PHYSICALDRIVE0"
    Private _serialNumber As String = String.Empty
    ''' <summary>
    ''' Set only for names beginning with PHYSICALDRIVE; otherwise it stays 0.
    ''' </summary>
    Private ReadOnly _driveNumber As Integer
    Private _isVirtual As Boolean
    ''' <summary>
    ''' True when the DiskStream could not be opened; then the string properties stay empty,
    ''' TotalSize is 0 and DriveType is Unknown.
    ''' </summary>
    Private _isError As Boolean
    Private _driveType As DriveType = System.IO.DriveType.Unknown
    Private _totalSize As Int64

    ''' <summary>
    ''' Physical drive name
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <param name='driveName'>
    ''' Drive name like "c:" or "PHYSICALDRIVE0"
    ''' </param>
    ''' <exception cref='ArgumentNullException'>
    ''' Occurs when driveName is Nothing.
    ''' </exception>
    Sub New(ByVal driveName As String)
        If String.IsNullOrEmpty(driveName) Then
            Throw New ArgumentNullException("driverName is Nothing or empty.")
        End If

        _name = driveName
        ' The check is ordinal and case-sensitive. Example: "PHYSICALDRIVE3" gives _driveNumber 3,
        ' _win32Name "PHYSICALDRIVE3" and _name "3".
        If _name.StartsWith("PHYSICALDRIVE", StringComparison.Ordinal) Then
            ' A suffix that doesn't parse leaves _driveNumber at 0, so _name becomes "0".
            Integer.TryParse(_name.Substring(13), _driveNumber)
            _win32Name = _name
            _name = CStr(_driveNumber)
        End If

        ' Single-character names get the prefix here. A longer name such as "12" keeps the
        ' _win32Name set above.
        If Name.Length = 1 Then
            _win32Name = "PHYSICALDRIVE" & _name
        End If

        ' Must run last, since it reads _win32Name and _name as set above.
        FetchPnPDeviceID()
    End Sub

    ''' <summary>
    ''' Name like "0"
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' Physical Drive Number like 0
    ''' </summary>
    Public ReadOnly Property DriveNumber As Integer
        Get
            Return _driveNumber
        End Get
    End Property

    ''' <summary>
    ''' Win32 raw volume deviceID like "\\.\PHYSICALDRIVE0"
    ''' </summary>
    Public ReadOnly Property Win32Name As String
        Get
            Return _win32Name
        End Get
    End Property

    ''' <summary>
    ''' Get total disk size
    ''' </summary>
    ''' <returns>
    ''' Total disk size(byte)
    ''' </returns>
    Public ReadOnly Property TotalSize As Long
        Get
            Return _totalSize
        End Get
    End Property

    ''' <summary>
    ''' Drive type like "Fixed","Removable"
    ''' </summary>
    ''' <returns>
    ''' DriveType of media
    ''' </returns>
    Public ReadOnly Property DriveType As DriveType
        Get
            Return _driveType
        End Get
    End Property

    ''' <summary>
    ''' Interface type like "IDE","SCSI"
    ''' </summary>
    Public ReadOnly Property InterfaceType As String
        Get
            Return Me._interfaceType
        End Get
    End Property

    ''' <summary>
    ''' PnP DeviceID like "IDE\...."
    ''' </summary>
    Public ReadOnly Property PNPDeviceID As String
        Get
            Return Me._pnpDeviceID
        End Get
    End Property

    ''' <summary>
    ''' Vender of media
    ''' </summary>
    Public ReadOnly Property Vendor As String
        Get
            Return Me._vendor
        End Get
    End Property

    ''' <summary>
    ''' Product name of media
    ''' </summary>
    Public ReadOnly Property Product As String
        Get
            Return Me._product
        End Get
    End Property

    ''' <summary>
    ''' Revision
    ''' </summary>
    Public ReadOnly Property Revision As String
        Get
            Return Me._revision
        End Get
    End Property

    ''' <summary>
    ''' Read error
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property IsError As Boolean
        Get
            Return _isError
        End Get
    End Property

    ''' <summary>
    ''' Virtual or network drive
    ''' </summary>
    Public ReadOnly Property IsVirtual As Boolean
        Get
            Return _isVirtual
        End Get
    End Property

    ''' <summary>
    ''' Serial Number
    ''' </summary>
    Public ReadOnly Property SerialNumber As String
        Get
            Return _serialNumber
        End Get
    End Property

    ''' <summary>
    ''' Get installed drives
    ''' </summary>
    ''' <returns>
    ''' List of PhysicalDriveInfo
    ''' </returns>
    Public Shared Function GetDrives() As PhysicalDriveInfo()
        Dim strLength As String
        Dim names = New List(Of String)()
        ' &H1F is 31, so 32 names are tried, PHYSICALDRIVE0 through PHYSICALDRIVE31. An exception
        ' while opening one is swallowed and only skips that number, so gaps don't end the scan.
        For i = 0 To &H1F
            Try
                Dim currentName = "PHYSICALDRIVE" & CStr(i)
                strLength = currentName
                Using disk As New DiskStream(strLength)
                    ' Only disks reporting a positive length are listed.
                    If disk.Length > 0 Then
                        names.Add(strLength)
                    End If
                End Using
            Catch
            End Try
        Next

        ' An upper bound of Count-1 gives an array of Count elements; with no disks found it is
        ' empty, not Nothing.
        Dim list = New PhysicalDriveInfo(names.Count - 1) {}

        For i = 0 To names.Count - 1
            ' Each constructor opens the disk again to read its size and then its registry data.
            list(i) = New PhysicalDriveInfo(names(i))
        Next

        Return list
    End Function

    ''' <summary>
    ''' Get disk length of deviceID
    ''' </summary>
    ''' <param name='deviceID'>
    ''' deviceID like "\\.\PHYSICALDRIVE0"
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' <returns>
    ''' Disk length, on error value is -1
    ''' </returns>
    Public Shared Function GetLength(ByVal deviceID As String) As Int64
        ' Any exception from opening or measuring maps to -1L, and Using disposes the stream
        ' before returning.
        Try
            Using diskStream As New DiskStream(deviceID)
                Return diskStream.Length
            End Using
        Catch e As Exception
            Return -1L
        End Try
    End Function

    ''' <summary>
    ''' Fetch PnP Device ID
    ''' </summary>
    Private Sub FetchPnPDeviceID()
        ' On failure only _isError is set and the registry step is skipped.
        Try
            Using diskStream As New DiskStream(_win32Name)
                Me._totalSize = diskStream.Length
            End Using
        Catch e As Exception
            Me._isError = True
            Return
        End Try

        FetchDeviceInfoFromRegistry()
    End Sub

    ''' <summary>
    ''' Fetching device info from registry
    ''' </summary>
    Private Sub FetchDeviceInfoFromRegistry()
        ' The key is opened read-only and a value named by _name (such as "0") is read. A missing
        ' key or value leaves _pnpDeviceID empty.
        Dim reg As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\ControlSet001\Enum", False)
        If reg IsNot Nothing Then
            If reg.GetValue(_name) IsNot Nothing Then
                Me._pnpDeviceID = reg.GetValue(_name).ToString()
            End If
            reg.Close()
        End If

        ' With no ID nothing else can be parsed, so _isVirtual stays False and the other strings
        ' stay empty.
        If String.IsNullOrEmpty(_pnpDeviceID) Then
            Me._driveType = System.IO.DriveType.Unknown
            Return
        End If

        ' Set before the Select, which can still force it True for STORAGE.
        Me._isVirtual = IsVirtualDeviceID(Me._pnpDeviceID)

        ' Reads the unstripped ID, before the &-number removal below.
        Me._serialNumber = GetSerialNumber(Me._pnpDeviceID)

        ' Interface,PnPDeviceID,VenderProductRevision
        Dim deviceMatch As Match = Regex.Match(_pnpDeviceID, "(\w+)\\(.+)\\(\d+)", RegexOptions.IgnoreCase)

        Dim vendorProductRevision As String = String.Empty
        Dim parentID As String = String.Empty
        ' The greedy .+ makes group 2 run to the last backslash that is followed by digits.
        ' Example: "IDE\DISKABC_XYZ_1.0\5&1234&0&0" gives interface "IDE", group 2
        ' "DISKABC_XYZ_1.0" and group 3 "5". With no match, the interface stays empty and falls to
        ' Case Else.
        If deviceMatch.Success Then
            Me._interfaceType = deviceMatch.Groups(1).Value
            vendorProductRevision = deviceMatch.Groups(2).Value
            parentID = deviceMatch.Groups(3).Value

            ' VenderProductRevision
            Dim vendorMatch As Match = Regex.Match(vendorProductRevision, "Ven_(\w+)", RegexOptions.IgnoreCase)
            ' \w stops at "&" or ".", so "VEN_ABC&PROD_XYZ&REV_1.00" gives vendor "ABC", product
            ' "XYZ" and revision "1". Underscores inside a capture become spaces, so "VEN_MY_CO&"
            ' gives "MY CO".
            If vendorMatch.Success Then
                Me._vendor = vendorMatch.Groups(1).Value.Replace("_"c, " "c)
            End If

            Dim productMatch As Match = Regex.Match(vendorProductRevision, "Prod_(\w+)", RegexOptions.IgnoreCase)
            If productMatch.Success Then
                Me._product = productMatch.Groups(1).Value.Replace("_"c, " "c)
            End If
            Dim revisionMatch As Match = Regex.Match(vendorProductRevision, "Rev_(\w+)", RegexOptions.IgnoreCase)
            If revisionMatch.Success Then
                Me._revision = revisionMatch.Groups(1).Value.Replace("_"c, " "c)
            End If
        End If

        ' Removes each "&digits&digits" run. In the example above, "\5&1234&0&0" becomes "\5&0",
        ' because after the first match only "&0" is left. This alters only the exposed
        ' PNPDeviceID, after the serial and parts were read.
        Me._pnpDeviceID = Regex.Replace(_pnpDeviceID, "\&\d+\&\d+", String.Empty)

        ' Upper-casing makes the match insensitive to the casing in the registry; any other
        ' interface gives Unknown.
        Select Case Me._interfaceType.ToUpperInvariant()
            Case "IDE"
                Me._driveType = System.IO.DriveType.Fixed
                ' The underscore pieces replace any product or revision found by the tag patterns,
                ' while the vendor is kept. One piece is the product; two are product and
                ' revision; three skip the first; more take the first and the last. Example:
                ' "DISKABC_XYZ_1.0" has three pieces, so product "XYZ" and revision "1.0".
                If Not String.IsNullOrEmpty(vendorProductRevision) Then
                    Dim separator = New Char() {"_"c}
                    Dim vendorProductOrRevision = New List(Of String)()
                    vendorProductOrRevision.AddRange(vendorProductRevision.Split(separator, StringSplitOptions.RemoveEmptyEntries))

                    Dim count As Integer = vendorProductOrRevision.Count
                    If count = 1 Then
                        Me._product = vendorProductOrRevision(0)
                    ElseIf count = 2 Then
                        Me._product = vendorProductOrRevision(0)
                        Me._revision = vendorProductOrRevision(1)
                    ElseIf count = 3 Then
                        Me._product = vendorProductOrRevision(1)
                        Me._revision = vendorProductOrRevision(2)
                    ElseIf count > 3 Then
                        Me._product = vendorProductOrRevision(0)
                        Me._revision = vendorProductOrRevision(vendorProductOrRevision.Count - 1)
                    End If

                    If Not String.IsNullOrEmpty(parentID) Then
                        Dim separator2 = New Char() {"&"c}
                        Dim parentIDs = New List(Of String)()
                        parentIDs.AddRange(parentID.Split(separator2, StringSplitOptions.RemoveEmptyEntries))
                    End If
                End If

            Case "USBSTOR"
                Me._driveType = System.IO.DriveType.Fixed

            ' Compared with a resource string. On a match, the interface type is replaced by
            ' another resource string and the drive is Removable.
            Case ResourceStrings.GetString(-412210082)
                Me._interfaceType = ResourceStrings.GetString(-412210125)
                Me._driveType = System.IO.DriveType.Removable

            ' Overrides the earlier virtual check and any parsed vendor.
            Case "STORAGE"
                Me._driveType = System.IO.DriveType.Fixed
                Me._isVirtual = True
                Me._vendor = "Virtual Disk"

            Case Else
                Me._driveType = System.IO.DriveType.Unknown

        End Select
    End Sub

    ''' <summary>
    ''' Lower-cases once, then returns True if any one of four fixed substrings occurs anywhere in
    ''' the ID.
    ''' </summary>
    Private Function IsVirtualDeviceID(ByVal deviceID As String) As Boolean
        deviceID = deviceID.ToLowerInvariant()

        If deviceID.Contains("scsidisk") Then
            Return True
        End If

        If deviceID.Contains("microsoftarchivemanager") Then
            Return True
        End If
        If deviceID.Contains("pnpditherdevice") Then
            Return True
        End If

        If deviceID.Contains("daemon") Then
            Return True
        End If

        Return False
    End Function

    Private Function GetSerialNumber(ByVal deviceID As String) As String
        Dim uniqueID As String = String.Empty
        Dim result As String = String.Empty
        ' Takes the text after the last backslash, but only when that backslash sits past index 3.
        ' An ID with no backslash gives -1 and so no serial.
        Dim firstSeparator As Integer = deviceID.LastIndexOf("\")

        If firstSeparator > 3 Then
            uniqueID = deviceID.Substring(firstSeparator + 1)
        End If

        If String.IsNullOrEmpty(uniqueID) Then
            Return String.Empty
        End If

        ' A segment containing "&", such as "5&1234&0&0", is treated as having no serial.
        If uniqueID.Contains("&") Then
            Return String.Empty
        End If

        ' The segment goes through HexEncoding.HexToBytes, then DecodeBytes with 1252, and is
        ' trimmed. Any exception from either call gives an empty serial.
        Try
            result = HexEncoding.DecodeBytes(HexEncoding.HexToBytes(uniqueID), 1252).Trim()
        Catch
            Return String.Empty
        End Try
        Return result
    End Function

End Class
End Namespace
