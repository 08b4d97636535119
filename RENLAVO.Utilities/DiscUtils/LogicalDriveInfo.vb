Imports System.IO

Namespace DiscUtils

    ''' <summary>
    ''' Contains information about a logical drive.
    ''' </summary>
    Public Class LogicalDriveInfo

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

    Private m_DriveLabel As String = String.Empty
    Private m_DriveFileSystem As String = String.Empty
    Private m_DriveName As String = String.Empty
    Private m_Win32Name As String = String.Empty
    Private m_DriveType As DriveType = DriveType.Unknown
    Private m_IsReady As Boolean
    Private m_TotalSize As Long

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new logical drive object for the specified drive.
    ''' </summary>
    ''' <param name="driveName">Specifies the drive letter of the drive to get information about.</param>
    Public Sub New(ByVal driveName As String)

        ' Null and empty are both rejected here, because the Substring calls below need at least
        ' one character.
        If String.IsNullOrEmpty(driveName) Then Throw New ArgumentNullException("driveName")

        ' A device path such as "\\.\C:" has its letter at index 4; any other form such as "C:\"
        ' or "C" uses the first character.
        If driveName.StartsWith("\\.\") Then
            m_DriveName = driveName.Substring(4, 1)
        Else
            m_DriveName = driveName.Substring(0, 1)
        End If

        ' Only an ASCII letter is accepted as the drive name, so DriveInfo below is always given a
        ' single letter.
        Select Case m_DriveName(0)
            Case "A"c To "Z"c, "a"c To "z"c
            Case Else
                Throw New ArgumentException("Invalid iso drive letter.")
        End Select

        ' Information is read once here; the properties are a snapshot and are not refreshed
        ' later.
        UpdateInfo()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the name of the file system such as NTFS or FAT32.
    ''' </summary>
    ''' <value>The name of the file system on the logical drive.</value>
    Public ReadOnly Property DriveFormat() As String
        Get
            Return m_DriveFileSystem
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
    ''' Gets the drive letter.
    ''' </summary>
    ''' <value>The drive letter of the drive.</value>
    Public ReadOnly Property Name() As String
        Get
            Return m_DriveName
        End Get
    End Property

    ''' <summary>
    ''' Gets the Win32Name of the drive.
    ''' </summary>
    ''' <value>The Win32Name of the drive.</value>
    Public ReadOnly Property Win32Name() As String
        Get
            Return m_Win32Name
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the drive is ready.
    ''' </summary>
    ''' <value>True if the drive is ready; otherwise, false.</value>
    Public ReadOnly Property IsReady() As Boolean
        Get
            Return m_IsReady
        End Get
    End Property

    ''' <summary>
    ''' Gets the total size of the drive in bytes.
    ''' </summary>
    ''' <value>The total size of the drive in bytes.</value>
    Public ReadOnly Property TotalSize() As Long
        Get
            Return m_TotalSize
        End Get
    End Property

    ''' <summary>
    ''' Gets the volume label of the drive.
    ''' </summary>
    ''' <value>The volume label of the drive</value>
    Public ReadOnly Property VolumeLabel() As String
        Get
            Return m_DriveLabel
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Retreives the logical drives on the system.
    ''' </summary>
    ''' <returns>Returns an array of LogicalDriveInfo objects to represent the logical drives.</returns>
    Public Shared Function GetDrives() As LogicalDriveInfo()
        ' Network drives and drives that are not ready are left out, because UpdateInfo reads the
        ' format, size and label, which DriveInfo cannot return for a drive that is not ready.
        Dim arrDrives() As DriveInfo = DriveInfo.GetDrives()
        Dim listDrives As New List(Of String)
        With listDrives
            For Each Drive As DriveInfo In arrDrives
                If Drive.DriveType = Global.System.IO.DriveType.Network Then Continue For
                If Not (Drive.IsReady) Then Continue For
                .Add(Drive.Name)
            Next
        End With

        ' With no qualifying drives this gives an empty array, not Nothing.
        Dim arrLogicalDrives(listDrives.Count - 1) As LogicalDriveInfo

        For i As Integer = 0 To listDrives.Count - 1
            arrLogicalDrives(i) = New LogicalDriveInfo(listDrives(i))
        Next

        Return arrLogicalDrives
    End Function

    ''' <summary>
    ''' Updates the logical drive information.
    ''' </summary>
    Private Sub UpdateInfo()
        ' For a drive that is not ready, DriveInfo throws when the format is read, so this
        ' constructor throws in that case.
        Dim objDrive As New DriveInfo(m_DriveName)

        m_DriveFileSystem = objDrive.DriveFormat
        m_DriveType = objDrive.DriveType

        m_IsReady = objDrive.IsReady

        m_TotalSize = objDrive.TotalSize
        m_DriveLabel = objDrive.VolumeLabel
        ' Win32Name is always rebuilt in the "\\.\C:" form, whatever form was passed in.
        m_Win32Name = "\\.\" & m_DriveName & ":"
    End Sub

#End Region

#Region "Event Methods"
#End Region ' Event Methods

#Region "Event Handlers"
#End Region ' Event Handlers

End Class
'EndClass - LogicalDriveInfo
End Namespace
