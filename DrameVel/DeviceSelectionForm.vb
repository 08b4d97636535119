' Builds a modal picker that lists physical disks and logical volumes in a tree and hands back the
' record the user confirms. When the handle is created, the form is sized and centered. On Load,
' customization is locked, the read-only tree is configured, and a binding list is filled and
' bound. On Shown, the first row gets focus. SelectedDevice is set only by OK; Cancel leaves it
' Nothing.
Imports RENLAVO.Sources.Devices
Imports DrameVel.Devices

Partial Friend NotInheritable Class DeviceSelectionForm
    ''' <summary>
    ''' Filled once in InitDataSource and bound as the tree's DataSource, so every record in it is a
    ''' DeviceInfoItem.
    ''' </summary>
    Private ReadOnly _devices As System.ComponentModel.BindingList(Of IDeviceInfo)
    Public ReadOnly Property SelectedDevice() As IDeviceInfo
        Get
            Return _selectedDevice
        End Get
    End Property
    Private _selectedDevice As IDeviceInfo
    Public Sub New()
        InitializeComponent()
        _devices = New System.ComponentModel.BindingList(Of IDeviceInfo)()
    End Sub

    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return DevExpress.XtraEditors.FormShowMode.AfterInitialization
        End Get
    End Property
    Private Sub HndLoc(ByVal s As Object, ByVal e As EventArgs) Handles MyBase.HandleCreated
        ' Uses half of the primary screen, not the parent's size: a 1920x1080 screen gives a
        ' 960x540 form.
        Dim r As Drawing.Rectangle = Screen.PrimaryScreen.Bounds
        Size = New Drawing.Size(CInt(r.Width / 2), CInt(r.Height / 2))
        CenterToParent()
    End Sub

    Private Sub HndLoad(s As Object, e As EventArgs) Handles Me.Load
        ' The wait cursor covers device enumeration in InitDataSource and is restored only in
        ' HndShow.
        Cursor = Cursors.WaitCursor
        MenuBarManager.AllowCustomization = False
        MenuBarManager.AllowQuickCustomization = False
        MainLayout.AllowCustomization = False
        InitView()
        InitDataSource()
        DeviceTree.ExpandAll()
    End Sub

    Private Sub HndShow(ByVal s As Object, ByVal e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = DeviceTree.GetNodeByVisibleIndex(0)
        DeviceTree.SetFocusedNode(n)
    End Sub

    Private Sub OnCancel(s As Object, e As EventArgs) Handles CancelButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub OnOK(s As Object, e As EventArgs) Handles OkButton.Click
        ' The cast to DeviceInfoItem relies on the bound list holding only that type. HndShow
        ' focuses the first row, so a record is normally focused.
        _selectedDevice = DirectCast(DeviceTree.GetDataRecordByNode(DeviceTree.FocusedNode), DeviceInfoItem)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub InitView()
        Try
            ' EndUpdate sits in Finally so the tree is released for redraw even if a setting
            ' throws.
            DeviceTree.BeginUpdate()
            DeviceTree.OptionsBehavior.Editable = False
            DeviceTree.OptionsBehavior.ReadOnly = True
            DeviceTree.ColumnPanelRowHeight = 22
            DeviceTree.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never
            DeviceTree.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
            DeviceTree.OptionsSelection.EnableAppearanceFocusedCell = False
            DeviceTree.OptionsView.ShowHorzLines = False
            DeviceTree.OptionsView.ShowIndentAsRowStyle = True
            DeviceTree.OptionsView.ShowIndicator = False
            DeviceTree.OptionsView.ShowVertLines = False
            DeviceTree.RowHeight = 26
            DeviceTree.StateImageList = ImageList
        Finally
            DeviceTree.EndUpdate()
        End Try
    End Sub

    Private Sub InitDataSource()
        Dim disks = RENLAVO.Sources.Devices.Win32Devices.GetDiskDrives()
        For Each d In disks
            ' Disks with zero sectors are dropped, and so are ready disks whose measured length is
            ' not positive.
            If d.TotalSectors > 0 Then
                Dim ddi As New DeviceInfoItem(d)
                If ddi.IsReady Then
                    ddi.Bytes = RENLAVO.Utilities.DiscUtils.PhysicalDriveInfo.GetLength(ddi.DeviceID)
                    If ddi.Bytes > 0 Then _devices.Add(ddi)
                End If
            End If
        Next
        Dim parts = RENLAVO.Sources.Devices.Win32Devices.GetLogicalDiskToPartition()
        ' Volume IDs start at 100 and rise only for ready volumes. Three ready volumes get 100,
        ' 101 and 102, with no gaps for skipped ones.
        Dim i As Integer = 100
        For Each p In parts
            Dim lv As New DeviceInfoItem(i, New LogicalDriveInfo(p.LogicalDisk), p)
            If lv.IsReady Then
                _devices.Add(lv)
                i += 1
            End If
        Next
        DeviceTree.DataSource = _devices
    End Sub

    Private Sub StateImage(ByVal s As Object, ByVal e As DevExpress.XtraTreeList.GetStateImageEventArgs) Handles DeviceTree.GetStateImage
        ' The auto-filter row has no data record, so it gets no image.
        If DeviceTree.IsAutoFilterNode(e.Node) Then
            Return
        End If
        Dim ni As DeviceInfoItem = TryCast(DirectCast(s, DevExpress.XtraTreeList.TreeList).GetDataRecordByNode(e.Node), DeviceInfoItem)
        ' The DeviceType value is used directly as an index into the tree's StateImageList.
        If ni IsNot Nothing Then e.NodeImageIndex = CInt(ni.DeviceType)
    End Sub
End Class
