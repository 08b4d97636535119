' Rebuilds a network path from an ordered item ID list. Share items append their name and a
' backslash and record the network type and description. Directory items append their long name
' and a backslash, and file items append their long name and supply timestamps and attributes.
' Pieces join one StringBuilder in list order, and repeated calls append. Each handler swallows
' its own exceptions, so a bad item is skipped without stopping the others.
Imports System.IO
Imports System.Text

Namespace Shell
    Public Class RootNetworkComputersAndDevices
        Implements IShellItem
        ' Properties
        Public ReadOnly Property Accessed() As DateTime
            Get
                Return Me.mAccessed
            End Get
        End Property

        Public ReadOnly Property Attributes() As FileAttributes
            Get
                Return Me.mAttributes
            End Get
        End Property

        Public ReadOnly Property Created() As DateTime
            Get
                Return Me.mCreated
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return Me.mDescription
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String Implements IShellItem.DisplayName
            Get
                Return "Network Computers and Devices"
            End Get
        End Property

        Public ReadOnly Property FullPath() As String
            Get
                Return Me.mPathBuilder.ToString()
            End Get
        End Property

        Public ReadOnly Property LastModified() As DateTime
            Get
                Return Me.mLastModified
            End Get
        End Property

        Public ReadOnly Property NetworkType() As String
            Get
                Return Me.mNetworkType
            End Get
        End Property

        ' Methods
        Public Sub New(ByVal rootFolder As ItemRootFolder)
            MyBase.New()
            Me.mRootFolder = rootFolder
            Me.mPathBuilder = New StringBuilder()
        End Sub

        Public Sub ProcessItemIdList(ByVal shellItems As List(Of ItemID)) Implements IShellItem.ProcessItemIdList
            For Each item As ItemID In shellItems
                ' Clears bit 0x80 before matching, so types differing only in that bit are handled
                ' alike. For example, 0xB1 becomes 0x31.
                Dim itemType As ItemIDType = CType(item.Type And Not &H80, ItemIDType)
                ' Values above 0x1F are matched only against share, directory and file, and values
                ' up to 0x1F only against virtual and root registry. A type is therefore matched
                ' only by the branch on its side of this split.
                If (itemType > &H1F) Then
                    Select Case itemType
                        Case ItemIDType.NetShare
                            Me.ProcessNetworkShareItemBasic(item)
                            Exit Select

                        Case ItemIDType.FsDirectory
                            Me.ProcessFileSystemDirectoryBasicItem(item)
                            Exit Select

                        Case ItemIDType.FsFile
                            Me.ProcessFileSystemFileBasicItem(item)
                            Exit Select
                    End Select

                Else

                    Select Case itemType
                        Case ItemIDType.VirtualItem
                            Me.ProcessVirtualItemBasic(item)
                            Exit Select

                        ' Root registry items are recognised and deliberately contribute nothing.
                        Case ItemIDType.RootRegItem
                            Exit Select
                    End Select

                End If
            Next
        End Sub

        Private Sub ProcessVirtualItemBasic(ByVal item As ItemID)
        End Sub

        Private Sub ProcessNetworkShareItemBasic(ByVal item As ItemID)
            Try
                Dim networkShare As New ItemNetworkShare(Me.mRootFolder)
                networkShare.ReadFrom(item.Data)

                ' For example, a share decoded as "\\srv\data" followed by directory "docs" and
                ' file "x.txt" gives "\\srv\data\docs\x.txt".
                If (String.IsNullOrEmpty(networkShare.Name) = False) Then
                    Me.mPathBuilder.Append(networkShare.Name)
                    Me.mPathBuilder.Append("\"c)
                End If

                ' Assigned even when the share name is empty. Each share item overwrites the
                ' values of the previous one.
                Me.mNetworkType = networkShare.NetworkType
                Me.mDescription = networkShare.Description
            Catch ex As Exception
            End Try
        End Sub

        Private Sub ProcessFileSystemDirectoryBasicItem(ByVal item As ItemID)
            Try
                Dim componentPathDirectory As New ItemPathComponent(Me.mRootFolder)
                componentPathDirectory.ReadFrom(item.Data)

                ' An empty directory name adds neither the name nor a backslash.
                If (String.IsNullOrEmpty(componentPathDirectory.LongName) = False) Then
                    Me.mPathBuilder.Append(componentPathDirectory.LongName)
                    Me.mPathBuilder.Append("\"c)
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub ProcessFileSystemFileBasicItem(ByVal item As ItemID)
            Try
                Dim componentPathFile As New ItemPathComponent(Me.mRootFolder)
                componentPathFile.ReadFrom(item.Data)

                ' No backslash follows the file name, and the timestamps and attributes reflect
                ' the last file item decoded.
                Me.mPathBuilder.Append(componentPathFile.LongName)

                Me.mAccessed = componentPathFile.Accessed
                Me.mAttributes = componentPathFile.Attributes
                Me.mCreated = componentPathFile.Created
                Me.mLastModified = componentPathFile.LastModified
            Catch ex As Exception
            End Try
        End Sub

        ' Fields
        Private ReadOnly mRootFolder As ItemRootFolder
        Private ReadOnly mPathBuilder As StringBuilder
        Private mAccessed As DateTime
        Private mAttributes As FileAttributes
        Private mCreated As DateTime
        ''' <summary>
        ''' Description and NetworkType read as empty until a share item decodes.
        ''' </summary>
        Private mDescription As String = String.Empty
        Private mLastModified As DateTime
        Private mNetworkType As String = String.Empty
    End Class
End Namespace
