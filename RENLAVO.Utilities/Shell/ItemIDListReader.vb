' Uses the first identifier in a list to choose a root-specific parser for the whole list, then
' copies that parser's results into its own read-only properties. The root's class identifier
' selects the Internet Explorer, My Computer or Network Computers and Devices handler, and each
' handler fills a different subset of the properties. Under any other root, only ClsId and
' FolderId are set.
Namespace Shell
Public Class ItemIDListReader
    Private _rootFolder As ItemRootFolder
    Public ReadOnly Property Accessed As DateTime
    Public ReadOnly Property Attributes As IO.FileAttributes
    Public ReadOnly Property ClsId As Guid
    Public ReadOnly Property CodePage As Int32
    Public ReadOnly Property Created As DateTime
    ''' <summary>
    ''' String properties start as empty strings rather than Nothing, so they stay empty when the
    ''' chosen handler does not set them.
    ''' </summary>
    Public ReadOnly Property Description As String = String.Empty
    Public ReadOnly Property FolderId As Byte
    Public ReadOnly Property FullPath As String = String.Empty
    Public ReadOnly Property LastModified As DateTime
    Public ReadOnly Property NetworkType As String = String.Empty
    Public Sub ReadFromIDList(idList As List(Of ItemID))
        ' First throws InvalidOperationException on an empty list, so callers must pass at least
        ' one item.
        Me._rootFolder = New ItemRootFolder(idList.First)

        Me._ClsId = Me._rootFolder.ClsId
        Me._FolderId = Me._rootFolder.FolderId

        Dim item As ItemID
        Dim rootNet As RootNetworkComputersAndDevices
        Dim rootMyComp As RootMyComputer
        Dim rootIE As RootInternetExplorer

        For Each item In idList
            Select Case Me._ClsId
                Case ShellFolder.CLSIDInternetExplorer
                    rootIE = New RootInternetExplorer(Me._rootFolder)
                    rootIE.ProcessItemIdList(idList)
                    ' An Internet Explorer root supplies only a code page and a path, and the
                    ' timestamps and attributes are left unchanged.
                    Me._CodePage = rootIE.CodePage
                    Me._FullPath = rootIE.FullPath
                Case ShellFolder.CLSIDMyComputer
                    rootMyComp = New RootMyComputer(Me._rootFolder)
                    rootMyComp.ProcessItemIdList(idList)
                    Me._Accessed = rootMyComp.Accessed
                    Me._Attributes = rootMyComp.Attributes
                    Me._Created = rootMyComp.Created
                    Me._FullPath = rootMyComp.FullPath
                    Me._LastModified = rootMyComp.LastModified
                Case ShellFolder.CLSIDNetworkComputersAndDevices
                    rootNet = New RootNetworkComputersAndDevices(Me._rootFolder)
                    rootNet.ProcessItemIdList(idList)
                    Me._Accessed = rootNet.Accessed
                    Me._Attributes = rootNet.Attributes
                    Me._Created = rootNet.Created
                    ' Only a network root supplies Description and NetworkType.
                    Me._Description = rootNet.Description
                    Me._FullPath = rootNet.FullPath
                    Me._LastModified = rootNet.LastModified
                    Me._NetworkType = rootNet.NetworkType
            End Select
        Next
    End Sub
End Class
End Namespace
