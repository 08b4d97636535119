Imports System.IO

Namespace Devices
''' <summary>
''' Disk drive information
''' </summary>
''' <remarks>
''' </remarks>
Public Class LogicalDriveInfo
    Private _deviceID As String
    Private _di As DriveInfo

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name='di'>
    ''' DriveInfo
    ''' </param>
    Sub New(ByVal di As DriveInfo)
        _di = di
        ' Only the first character of the name is used, so "C:\" gives "\\.\C:" with its case
        ' kept.
        _deviceID = String.Format("\\.\{0}:", di.Name(0))
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name='driveName'>
    ''' Drive name like "c:" or "c:\"
    ''' </param>
    ''' <exception cref='ArgumentNullException'>
    ''' Occurs when driveName is Nothing.
    ''' </exception>
    ''' <exception cref='ArgumentException'>
    ''' Occurs when driveName doesn't start with alphabet.
    ''' </exception>
    Sub New(ByVal driveName As String)
        If String.IsNullOrEmpty(driveName) Then
            Throw New ArgumentNullException("driverName is Nothing or empty.")
        End If

        ' A device path like "\\.\C:" is cut to its letter, so it needs at least one character
        ' after the prefix; "c:" or "c:\" keeps its first character.
        If driveName.StartsWith("\\.\") Then
            driveName = driveName.Substring(4, 1)
        Else
            driveName = driveName.Substring(0, 1)
        End If

        Dim c As Char = driveName(0)
        ' Either case passes; DeviceID keeps the case given, so "c:" gives "\\.\c:".
        If c < "A"c OrElse c > "Z"c Then
            If c < "a"c OrElse c > "z"c Then
                Throw New ArgumentException("driveName is not start with alphabet.")
            End If
        End If

        _di = New DriveInfo(driveName)
        _deviceID = String.Format("\\.\{0}:", c)
    End Sub

    ''' <summary>
    ''' Device ID like "\\.\C:"
    ''' </summary>
    Public ReadOnly Property DeviceID As String
        Get
            Return _deviceID
        End Get
    End Property

    ''' <summary>
    ''' DriveInfo object
    ''' </summary>
    Public ReadOnly Property DriveInfo As DriveInfo
        Get
            Return _di
        End Get
    End Property

    ''' <summary>
    ''' Get list of ready drives that are not network drives
    ''' </summary>
    ''' <returns>
    ''' List of LogicalDriveInfo
    ''' </returns>
    Public Shared Function GetDrives() As List(Of LogicalDriveInfo)
        Dim list As New List(Of LogicalDriveInfo)()

        For Each di As DriveInfo In System.IO.DriveInfo.GetDrives()
            ' AndAlso skips IsReady for network drives; drives without media are not ready and are
            ' left out.
            If di.DriveType <> System.IO.DriveType.Network AndAlso _
                di.IsReady Then
                list.Add(New LogicalDriveInfo(di))
            End If
        Next

        Return list
    End Function

    Public Overrides Function ToString() As String
        Return DriveInfo.ToString()
    End Function
End Class
End Namespace
