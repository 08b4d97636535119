' Reads an Internet Explorer location from an item ID list. Root registry items are skipped, and
' each internet-site item is decoded by ItemUri using the root folder passed to the constructor.
' Its code page, flag and URL plus fragment are stored. A later site item overwrites an earlier
' one, so the last item that decodes wins. Decode errors are swallowed, leaving the values from
' earlier items in place.
Namespace Shell
    Public Class RootInternetExplorer
        Implements IShellItem
        ' Properties
        Public ReadOnly Property CodePage() As Integer
            Get
                Return Me.mCodePage
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String Implements IShellItem.DisplayName
            Get
                Return "Internet Explorer"
            End Get
        End Property

        Public ReadOnly Property Flag() As Byte
            Get
                Return Me.mFlag
            End Get
        End Property

        Public ReadOnly Property FullPath() As String
            Get
                Return Me.mPath
            End Get
        End Property

        ' Methods
        Public Sub New(ByVal rootFolder As ItemRootFolder)
            MyBase.New()
            Me.mRootFolder = rootFolder
        End Sub

        Public Sub ProcessItemIdList(ByVal shellItems As List(Of ItemID)) Implements IShellItem.ProcessItemIdList
            ' Item types other than the two tested here are ignored.
            For Each item As ItemID In shellItems
                Dim itemType As ItemIDType = item.Type
                If (itemType = ItemIDType.RootRegItem) Then
                    Continue For
                End If

                If (itemType = ItemIDType.InternetSite) Then
                    Me.ProcessInternetSiteBasicItem(item)
                End If
            Next
        End Sub

        Private Sub ProcessInternetSiteBasicItem(ByVal item As ItemID)
            Try
                Dim uri As New ItemUri(Me.mRootFolder)
                uri.ReadFrom(item.Data)

                Me.mCodePage = uri.CodePage
                Me.mFlag = uri.Flag
                ' The fragment is appended directly to the URL with no separator added.
                Me.mPath = uri.Url & uri.Fragment
            Catch ex As Exception
            End Try
        End Sub

        ' Fields
        Private ReadOnly mRootFolder As ItemRootFolder
        Private mCodePage As Integer
        Private mFlag As Byte
        ''' <summary>
        ''' FullPath stays empty until a site item decodes successfully.
        ''' </summary>
        Private mPath As String = String.Empty
    End Class
End Namespace
