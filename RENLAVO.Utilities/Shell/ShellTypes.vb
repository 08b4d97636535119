Namespace Shell
    ''' <summary>
    ''' Extension block signatures (&amp;HBEEF00xx) that follow the data of a shell item.
    ''' </summary>
    Public Enum HiddenId As Integer
        Empty = &HBEEF0000
        UrlFragment = &HBEEF0001
        UrlQuery = &HBEEF0002
        Juntion = &HBEEF0003
        IdFolderEx = &HBEEF0004
        DocFindData = &HBEEF0005
        Personalized = &HBEEF0006
        Recycle2 = &HBEEF0007
        RecycleBinData = &HBEEF0008
        RecycleBinOriginal = &HBEEF0009
        ParentFolder = &HBEEF000A
        StartPaneData = &HBEEF000B
        NavigateMarker = &HBEEF000C
        Beef000E = &HBEEF000E
        Beef0010 = &HBEEF0010
        Beef0013 = &HBEEF0013
        Uri = &HBEEF0014
        Beef0016 = &HBEEF0016
        Beef0017 = &HBEEF0017
        Beef0019 = &HBEEF0019
        Beef001A = &HBEEF001A
        Beef001B = &HBEEF001B
        Beef001D = &HBEEF001D
        Beef001E = &HBEEF001E
        Beef0021 = &HBEEF0021
        Beef0024 = &HBEEF0024
        Beef0025 = &HBEEF0025
        Beef0026 = &HBEEF0026
        Beef0027 = &HBEEF0027
        FileAttributes = &HBEEF002A
        Beef002B = &HBEEF002B
        Beef002C = &HBEEF002C
    End Enum

    ''' <summary>
    ''' The class type byte that opens a shell item's data.
    ''' </summary>
    Public Enum ItemIDType As Byte
        VirtualItem = &H0
        RootRegItem = &H1F
        ComputerMisc = &H2F
        FsDirectory = &H31
        FsFile = &H32
        NetShare = &H43
        InternetSite = &H61
    End Enum

    Public Enum ReparseTag As UInteger
        MountPoint = &HA0000003UI
        SymbolicLink = &HA000000CUI
    End Enum

    Public Interface IIDList
        ReadOnly Property Items As List(Of ItemID)
        ReadOnly Property Length As Integer
        ReadOnly Property Offset As Long
    End Interface

    Public Interface IIDDrive
        ReadOnly Property ClsId As Guid?
    End Interface

    Public Interface IShellItem
        ReadOnly Property DisplayName As String
        Sub ProcessItemIdList(shellItems As List(Of ItemID))
    End Interface

    Public Class InvalidItemIDListException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class
End Namespace
