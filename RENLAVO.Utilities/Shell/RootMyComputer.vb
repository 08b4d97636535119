' Rebuilds a file-system path under My Computer from an ordered item ID list. Each item is
' dispatched by its type. A ComputerMisc item appends a volume name, a directory item appends its
' long name and a backslash, and a file item appends its long name and supplies the timestamps and
' attributes. Everything goes into one StringBuilder in list order, so a second ProcessItemIdList
' call concatenates onto the first path. Each handler catches its own exceptions, so an unreadable
' item is dropped while the rest continue.
Imports System.IO
Imports System.Text

Namespace Shell
    Public Class RootMyComputer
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

        Public ReadOnly Property DisplayName() As String Implements IShellItem.DisplayName
            Get
                Return "My Computer"
            End Get
        End Property

        Public ReadOnly Property FullPath() As String
            Get
                ' For example, a volume item decoded as "C:\" followed by directories "Users" and
                ' "Docs" and file "a.txt" gives "C:\Users\Docs\a.txt".
                Return Me.mPathBuilder.ToString()
            End Get
        End Property

        Public ReadOnly Property LastModified() As DateTime
            Get
                Return Me.mLastModified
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
                Dim itemType As ItemIDType = item.Type
                If (itemType = ItemIDType.RootRegItem) Then
                    Continue For
                End If

                ' Types not listed here add nothing.
                Select Case itemType
                    Case ItemIDType.ComputerMisc
                        Me.ProcessComputerMiscItemBasic(item)

                    Case ItemIDType.FsDirectory
                        Me.ProcessFileSystemDirectoryBasicItem(item)

                    Case ItemIDType.FsFile
                        Me.ProcessFileSystemFileBasicItem(item)
                End Select
            Next
        End Sub

        Private Sub ProcessComputerMiscItemBasic(ByVal item As ItemID)
            Try
                Dim volumeName As New ItemVolumeName(Me.mRootFolder)
                volumeName.ReadFrom(item.Data)

                ' The volume name is appended with no separator of its own.
                If (String.IsNullOrEmpty(volumeName.Name) = False) Then
                    Me.mPathBuilder.Append(volumeName.Name)
                End If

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

                ' No backslash follows the file name, so any item appended after a file joins
                ' directly onto it.
                Me.mPathBuilder.Append(componentPathFile.LongName)

                ' These come from the last file item decoded and keep their default values until
                ' one is.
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
        Private mLastModified As DateTime
    End Class
End Namespace
