Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The licence record and its flags come from the hidden code (CacheFactory); without it the
    ''' record is empty and holds no flags. The job and log lists are bound to the two grids.
    ''' </summary>
    Public Sub New()
        _appContext = If(CacheFactory.CreateDefault(), New DataRecord())
        _powerOptions = _appContext.GetKind()
        _jobEntries = New System.ComponentModel.BindingList(Of Import.JobListEntry)()
        _logEntries = New System.ComponentModel.BindingList(Of Logging.ILogEntry)()
        _logBuilder = New System.Text.StringBuilder()
        _fileStore = New RecentHistory()
        _baseTitle = AppInfo.GetTitleText()
        InitializeComponent()
        Me.Text = _baseTitle
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me._barManager = New DevExpress.XtraBars.BarManager(Me._components)
        Me._mainBar = New DevExpress.XtraBars.Bar()
        Me._statusBar = New DevExpress.XtraBars.Bar()
        Me._jobsMenu = New DevExpress.XtraBars.BarSubItem()
        Me._logSaveItem = New DevExpress.XtraBars.BarButtonItem()
        Me._logMoreSubItem = New DevExpress.XtraBars.BarSubItem()
        Me._settingsItem = New DevExpress.XtraBars.BarButtonItem()
        Me._contextItem = New DevExpress.XtraBars.BarButtonItem()
        Me._newJobItem = New DevExpress.XtraBars.BarButtonItem()
        Me._editJobItem = New DevExpress.XtraBars.BarButtonItem()
        Me._deleteJobItem = New DevExpress.XtraBars.BarButtonItem()
        Me._retryItem = New DevExpress.XtraBars.BarButtonItem()
        Me._cancelItem = New DevExpress.XtraBars.BarButtonItem()
        Me._moveDownItem = New DevExpress.XtraBars.BarButtonItem()
        Me._moveUpItem = New DevExpress.XtraBars.BarButtonItem()
        Me._refreshItem = New DevExpress.XtraBars.BarButtonItem()
        Me._pauseItem = New DevExpress.XtraBars.BarButtonItem()
        Me._stopItem = New DevExpress.XtraBars.BarButtonItem()
        Me._openItem = New DevExpress.XtraBars.BarButtonItem()
        Me._exportSubMenu = New DevExpress.XtraBars.BarSubItem()
        Me._copyItem = New DevExpress.XtraBars.BarButtonItem()
        Me._selectAllItem = New DevExpress.XtraBars.BarButtonItem()
        Me._exportCsvItem = New DevExpress.XtraBars.BarButtonItem()
        Me._exportXlsxItem = New DevExpress.XtraBars.BarButtonItem()
        Me._logClearItem = New DevExpress.XtraBars.BarButtonItem()
        Me._logSubItem = New DevExpress.XtraBars.BarSubItem()
        Me._aboutItem = New DevExpress.XtraBars.BarButtonItem()
        Me._helpItem = New DevExpress.XtraBars.BarButtonItem()
        Me._updateItem = New DevExpress.XtraBars.BarButtonItem()
        Me._logFolderItem = New DevExpress.XtraBars.BarButtonItem()
        Me._skinPaletteItem = New DevExpress.XtraBars.SkinPaletteDropDownButtonItem()
        Me._statusStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me._barDockTop = New DevExpress.XtraBars.BarDockControl()
        Me._dockBottom = New DevExpress.XtraBars.BarDockControl()
        Me._dockLeft = New DevExpress.XtraBars.BarDockControl()
        Me._dockRight = New DevExpress.XtraBars.BarDockControl()
        Me._jobPopupMenu = New DevExpress.XtraBars.PopupMenu(Me._components)
        Me._logPopupMenu = New DevExpress.XtraBars.PopupMenu(Me._components)
        Me._layoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me._splitContainer = New System.Windows.Forms.SplitContainer()
        Me._jobsGrid = New DevExpress.XtraGrid.GridControl()
        Me._jobsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me._columnCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._columnStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._columnName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._columnPath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._columnSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._logGrid = New DevExpress.XtraGrid.GridControl()
        Me._logGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me._columnLevel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._columnMessage = New DevExpress.XtraGrid.Columns.GridColumn()
        Me._tracker = New SummaryPanel()
        Me._progressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me._layoutGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me._gridItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me._logGridItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me._spacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me._progressItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me._spacerItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me._svgImages = New DevExpress.Utils.SvgImageCollection(Me._components)
        Me._svgImagesLog = New DevExpress.Utils.SvgImageCollection(Me._components)
        Me._refreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me._elapsedTimer2 = New System.Windows.Forms.Timer(Me._components)
        Me._taskbar = New DevExpress.Utils.Taskbar.TaskbarAssistant()
        CType(Me._barManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._jobPopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._logPopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._layoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._layoutControl.SuspendLayout()
        Me._splitContainer.Panel1.SuspendLayout()
        Me._splitContainer.Panel2.SuspendLayout()
        Me._splitContainer.SuspendLayout()
        CType(Me._jobsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._jobsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._logGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._logGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._layoutGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._gridItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._logGridItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._spacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._progressItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._spacerItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._svgImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._svgImagesLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_barManager
        '
        Me._barManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me._mainBar, Me._statusBar})
        Me._barManager.DockControls.Add(Me._barDockTop)
        Me._barManager.DockControls.Add(Me._dockBottom)
        Me._barManager.DockControls.Add(Me._dockLeft)
        Me._barManager.DockControls.Add(Me._dockRight)
        Me._barManager.Form = Me
        Me._barManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me._jobsMenu, Me._logSaveItem, Me._logMoreSubItem, Me._settingsItem, Me._contextItem,
            Me._newJobItem, Me._editJobItem, Me._deleteJobItem, Me._retryItem, Me._cancelItem, Me._moveDownItem, Me._moveUpItem, Me._refreshItem,
            Me._pauseItem, Me._stopItem, Me._openItem, Me._exportSubMenu, Me._copyItem, Me._selectAllItem, Me._exportCsvItem, Me._exportXlsxItem,
            Me._logClearItem, Me._logSubItem, Me._aboutItem, Me._helpItem, Me._updateItem, Me._logFolderItem, Me._skinPaletteItem, Me._statusStaticItem})
        Me._barManager.MainMenu = Me._mainBar
        Me._barManager.MaxItemId = 29
        Me._barManager.StatusBar = Me._statusBar
        '
        '_mainBar
        '
        Me._mainBar.BarName = "Main menu"
        Me._mainBar.DockCol = 0
        Me._mainBar.DockRow = 0
        Me._mainBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me._mainBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._jobsMenu),
            New DevExpress.XtraBars.LinkPersistInfo(Me._newJobItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me._editJobItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._deleteJobItem), New DevExpress.XtraBars.LinkPersistInfo(Me._refreshItem, True),
            New DevExpress.XtraBars.LinkPersistInfo(Me._pauseItem), New DevExpress.XtraBars.LinkPersistInfo(Me._stopItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._openItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me._exportSubMenu),
            New DevExpress.XtraBars.LinkPersistInfo(Me._logSubItem), New DevExpress.XtraBars.LinkPersistInfo(Me._skinPaletteItem)})
        Me._mainBar.OptionsBar.UseWholeRow = True
        Me._mainBar.Text = "Main menu"
        '
        '_statusBar
        '
        Me._statusBar.BarName = "Status bar"
        Me._statusBar.DockCol = 0
        Me._statusBar.DockRow = 0
        Me._statusBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me._statusBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._statusStaticItem)})
        Me._statusBar.OptionsBar.UseWholeRow = True
        Me._statusBar.Text = "Status bar"
        '
        '_jobsMenu
        '
        Me._jobsMenu.Caption = "&File"
        Me._jobsMenu.Id = 0
        Me._jobsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._logSaveItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._logMoreSubItem), New DevExpress.XtraBars.LinkPersistInfo(Me._settingsItem, True),
            New DevExpress.XtraBars.LinkPersistInfo(Me._contextItem, True)})
        Me._jobsMenu.Name = "_jobsMenu"
        '
        '_logSaveItem
        '
        Me._logSaveItem.Caption = "&New case..."
        Me._logSaveItem.Id = 1
        Me._logSaveItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me._logSaveItem.Name = "_logSaveItem"
        '
        '_logMoreSubItem
        '
        Me._logMoreSubItem.Caption = "&Recent cases"
        Me._logMoreSubItem.Id = 2
        Me._logMoreSubItem.Name = "_logMoreSubItem"
        '
        '_settingsItem
        '
        Me._settingsItem.Caption = "&Settings..."
        Me._settingsItem.Id = 3
        Me._settingsItem.Name = "_settingsItem"
        '
        '_contextItem
        '
        Me._contextItem.Caption = "E&xit"
        Me._contextItem.Id = 4
        Me._contextItem.Name = "_contextItem"
        '
        '_newJobItem
        '
        Me._newJobItem.Caption = "&Add job..."
        Me._newJobItem.Id = 5
        Me._newJobItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys))
        Me._newJobItem.Name = "_newJobItem"
        '
        '_editJobItem
        '
        Me._editJobItem.Caption = "&Edit job..."
        Me._editJobItem.Id = 6
        Me._editJobItem.Name = "_editJobItem"
        '
        '_deleteJobItem
        '
        Me._deleteJobItem.Caption = "&Delete job"
        Me._deleteJobItem.Id = 7
        Me._deleteJobItem.Name = "_deleteJobItem"
        '
        '_retryItem
        '
        Me._retryItem.Caption = "Move to top"
        Me._retryItem.Id = 8
        Me._retryItem.Name = "_retryItem"
        '
        '_cancelItem
        '
        Me._cancelItem.Caption = "Move up"
        Me._cancelItem.Id = 9
        Me._cancelItem.Name = "_cancelItem"
        '
        '_moveDownItem
        '
        Me._moveDownItem.Caption = "Move down"
        Me._moveDownItem.Id = 10
        Me._moveDownItem.Name = "_moveDownItem"
        '
        '_moveUpItem
        '
        Me._moveUpItem.Caption = "Move to end"
        Me._moveUpItem.Id = 11
        Me._moveUpItem.Name = "_moveUpItem"
        '
        '_refreshItem
        '
        Me._refreshItem.Caption = "&Run"
        Me._refreshItem.Id = 12
        Me._refreshItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me._refreshItem.Name = "_refreshItem"
        '
        '_pauseItem
        '
        Me._pauseItem.Caption = "&Pause"
        Me._pauseItem.Id = 13
        Me._pauseItem.Name = "_pauseItem"
        '
        '_stopItem
        '
        Me._stopItem.Caption = "S&top"
        Me._stopItem.Id = 14
        Me._stopItem.Name = "_stopItem"
        '
        '_openItem
        '
        Me._openItem.Caption = "&Open job folder"
        Me._openItem.Id = 15
        Me._openItem.Name = "_openItem"
        '
        '_exportSubMenu
        '
        Me._exportSubMenu.Caption = "&Log"
        Me._exportSubMenu.Id = 16
        Me._exportSubMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._copyItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._selectAllItem), New DevExpress.XtraBars.LinkPersistInfo(Me._exportCsvItem, True),
            New DevExpress.XtraBars.LinkPersistInfo(Me._exportXlsxItem), New DevExpress.XtraBars.LinkPersistInfo(Me._logClearItem, True)})
        Me._exportSubMenu.Name = "_exportSubMenu"
        '
        '_copyItem
        '
        Me._copyItem.Caption = "&Copy"
        Me._copyItem.Id = 17
        Me._copyItem.Name = "_copyItem"
        '
        '_selectAllItem
        '
        Me._selectAllItem.Caption = "Select &all"
        Me._selectAllItem.Id = 18
        Me._selectAllItem.Name = "_selectAllItem"
        '
        '_exportCsvItem
        '
        Me._exportCsvItem.Caption = "Export to CS&V..."
        Me._exportCsvItem.Id = 19
        Me._exportCsvItem.Name = "_exportCsvItem"
        '
        '_exportXlsxItem
        '
        Me._exportXlsxItem.Caption = "Export to &Excel..."
        Me._exportXlsxItem.Id = 20
        Me._exportXlsxItem.Name = "_exportXlsxItem"
        '
        '_logClearItem
        '
        Me._logClearItem.Caption = "C&lear log"
        Me._logClearItem.Id = 21
        Me._logClearItem.Name = "_logClearItem"
        '
        '_logSubItem
        '
        Me._logSubItem.Caption = "&Help"
        Me._logSubItem.Id = 22
        Me._logSubItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._aboutItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._helpItem), New DevExpress.XtraBars.LinkPersistInfo(Me._updateItem, True),
            New DevExpress.XtraBars.LinkPersistInfo(Me._logFolderItem, True)})
        Me._logSubItem.Name = "_logSubItem"
        '
        '_aboutItem
        '
        Me._aboutItem.Caption = "&About..."
        Me._aboutItem.Id = 23
        Me._aboutItem.Name = "_aboutItem"
        '
        '_helpItem
        '
        Me._helpItem.Caption = "&Licence information..."
        Me._helpItem.Id = 24
        Me._helpItem.Name = "_helpItem"
        '
        '_updateItem
        '
        Me._updateItem.Caption = "Check for &updates..."
        Me._updateItem.Id = 25
        Me._updateItem.Name = "_updateItem"
        '
        '_logFolderItem
        '
        Me._logFolderItem.Caption = "Open lo&g folder"
        Me._logFolderItem.Id = 26
        Me._logFolderItem.Name = "_logFolderItem"
        '
        '_skinPaletteItem
        '
        Me._skinPaletteItem.Caption = "Palette"
        Me._skinPaletteItem.Id = 27
        Me._skinPaletteItem.Name = "_skinPaletteItem"
        '
        '_statusStaticItem
        '
        Me._statusStaticItem.Id = 28
        Me._statusStaticItem.Name = "_statusStaticItem"
        '
        '_barDockTop
        '
        Me._barDockTop.CausesValidation = False
        Me._barDockTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._barDockTop.Location = New System.Drawing.Point(0, 0)
        Me._barDockTop.Manager = Me._barManager
        Me._barDockTop.Size = New System.Drawing.Size(1000, 24)
        '
        '_dockBottom
        '
        Me._dockBottom.CausesValidation = False
        Me._dockBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._dockBottom.Location = New System.Drawing.Point(0, 720)
        Me._dockBottom.Manager = Me._barManager
        Me._dockBottom.Size = New System.Drawing.Size(1000, 24)
        '
        '_dockLeft
        '
        Me._dockLeft.CausesValidation = False
        Me._dockLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._dockLeft.Location = New System.Drawing.Point(0, 24)
        Me._dockLeft.Manager = Me._barManager
        Me._dockLeft.Size = New System.Drawing.Size(0, 696)
        '
        '_dockRight
        '
        Me._dockRight.CausesValidation = False
        Me._dockRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._dockRight.Location = New System.Drawing.Point(1000, 24)
        Me._dockRight.Manager = Me._barManager
        Me._dockRight.Size = New System.Drawing.Size(0, 696)
        '
        '_jobPopupMenu
        '
        Me._jobPopupMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._editJobItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._deleteJobItem), New DevExpress.XtraBars.LinkPersistInfo(Me._retryItem, True),
            New DevExpress.XtraBars.LinkPersistInfo(Me._cancelItem), New DevExpress.XtraBars.LinkPersistInfo(Me._moveDownItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._moveUpItem), New DevExpress.XtraBars.LinkPersistInfo(Me._openItem, True)})
        Me._jobPopupMenu.Manager = Me._barManager
        Me._jobPopupMenu.Name = "_jobPopupMenu"
        '
        '_logPopupMenu
        '
        Me._logPopupMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me._copyItem),
            New DevExpress.XtraBars.LinkPersistInfo(Me._selectAllItem), New DevExpress.XtraBars.LinkPersistInfo(Me._exportCsvItem, True),
            New DevExpress.XtraBars.LinkPersistInfo(Me._exportXlsxItem)})
        Me._logPopupMenu.Manager = Me._barManager
        Me._logPopupMenu.Name = "_logPopupMenu"
        '
        '_layoutControl
        '
        Me._layoutControl.Controls.Add(Me._splitContainer)
        Me._layoutControl.Controls.Add(Me._tracker)
        Me._layoutControl.Controls.Add(Me._progressBar)
        Me._layoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me._layoutControl.Location = New System.Drawing.Point(0, 24)
        Me._layoutControl.Name = "_layoutControl"
        Me._layoutControl.Root = Me._layoutGroup
        Me._layoutControl.Size = New System.Drawing.Size(1000, 696)
        Me._layoutControl.TabIndex = 0
        '
        '_splitContainer
        '
        Me._splitContainer.Location = New System.Drawing.Point(12, 12)
        Me._splitContainer.Name = "_splitContainer"
        Me._splitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me._splitContainer.Panel1.Controls.Add(Me._jobsGrid)
        Me._splitContainer.Panel2.Controls.Add(Me._logGrid)
        Me._splitContainer.Size = New System.Drawing.Size(976, 530)
        Me._splitContainer.SplitterDistance = 220
        Me._splitContainer.TabIndex = 0
        '
        '_jobsGrid
        '
        Me._jobsGrid.DataSource = Me._jobEntries
        Me._jobsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me._jobsGrid.MainView = Me._jobsGridView
        Me._jobsGrid.Name = "_jobsGrid"
        Me._jobsGrid.TabIndex = 0
        '
        '_jobsGridView
        '
        Me._jobsGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me._columnCount, Me._columnStatus, Me._columnName, Me._columnPath, Me._columnSize})
        Me._jobsGridView.GridControl = Me._jobsGrid
        '
        '_columnCount
        '
        Me._columnCount.Caption = "Job"
        Me._columnCount.FieldName = "Address"
        Me._columnCount.VisibleIndex = 0
        Me._columnCount.Width = 50
        '
        '_columnStatus
        '
        Me._columnStatus.Caption = "Status"
        Me._columnStatus.FieldName = "StatusValue"
        Me._columnStatus.VisibleIndex = 1
        Me._columnStatus.Width = 100
        '
        '_columnName
        '
        Me._columnName.Caption = "Case reference"
        Me._columnName.FieldName = "CaseReference"
        Me._columnName.VisibleIndex = 2
        Me._columnName.Width = 150
        '
        '_columnPath
        '
        Me._columnPath.Caption = "Evidence reference"
        Me._columnPath.FieldName = "EvidenceReference"
        Me._columnPath.VisibleIndex = 3
        Me._columnPath.Width = 150
        '
        '_columnSize
        '
        Me._columnSize.Caption = "Notes"
        Me._columnSize.FieldName = "Notes"
        Me._columnSize.VisibleIndex = 4
        Me._columnSize.Width = 300
        '
        '_logGrid
        '
        Me._logGrid.DataSource = Me._logEntries
        Me._logGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me._logGrid.MainView = Me._logGridView
        Me._logGrid.Name = "_logGrid"
        Me._logGrid.TabIndex = 1
        '
        '_logGridView
        '
        Me._logGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me._columnLevel, Me._columnMessage})
        Me._logGridView.GridControl = Me._logGrid
        '
        '_columnLevel
        '
        Me._columnLevel.Caption = "Level"
        Me._columnLevel.FieldName = "Status"
        Me._columnLevel.VisibleIndex = 0
        Me._columnLevel.Width = 80
        '
        '_columnMessage
        '
        Me._columnMessage.Caption = "Message"
        Me._columnMessage.FieldName = "Message"
        Me._columnMessage.VisibleIndex = 1
        Me._columnMessage.Width = 700
        '
        '_tracker
        '
        Me._tracker.Location = New System.Drawing.Point(12, 546)
        Me._tracker.Name = "_tracker"
        Me._tracker.Size = New System.Drawing.Size(976, 104)
        Me._tracker.TabIndex = 1
        '
        '_progressBar
        '
        Me._progressBar.Location = New System.Drawing.Point(24, 656)
        Me._progressBar.Name = "_progressBar"
        Me._progressBar.Size = New System.Drawing.Size(952, 22)
        Me._progressBar.TabIndex = 2
        '
        '_layoutGroup
        '
        Me._layoutGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me._layoutGroup.GroupBordersVisible = False
        Me._layoutGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me._gridItem, Me._logGridItem, Me._spacerItem, Me._progressItem, Me._spacerItem2})
        Me._layoutGroup.Name = "Root"
        Me._layoutGroup.Size = New System.Drawing.Size(1000, 696)
        Me._layoutGroup.TextVisible = False
        '
        '_gridItem
        '
        Me._gridItem.Control = Me._splitContainer
        Me._gridItem.Location = New System.Drawing.Point(0, 0)
        Me._gridItem.Name = "_gridItem"
        Me._gridItem.Size = New System.Drawing.Size(980, 534)
        Me._gridItem.TextVisible = False
        '
        '_logGridItem
        '
        Me._logGridItem.Control = Me._tracker
        Me._logGridItem.Location = New System.Drawing.Point(0, 534)
        Me._logGridItem.MaxSize = New System.Drawing.Size(0, 108)
        Me._logGridItem.MinSize = New System.Drawing.Size(104, 108)
        Me._logGridItem.Name = "_logGridItem"
        Me._logGridItem.Size = New System.Drawing.Size(980, 108)
        Me._logGridItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me._logGridItem.TextVisible = False
        '
        '_spacerItem
        '
        Me._spacerItem.Location = New System.Drawing.Point(0, 642)
        Me._spacerItem.MaxSize = New System.Drawing.Size(10, 0)
        Me._spacerItem.MinSize = New System.Drawing.Size(10, 10)
        Me._spacerItem.Name = "_spacerItem"
        Me._spacerItem.Size = New System.Drawing.Size(10, 34)
        Me._spacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        '_progressItem
        '
        Me._progressItem.Control = Me._progressBar
        Me._progressItem.Location = New System.Drawing.Point(10, 642)
        Me._progressItem.MaxSize = New System.Drawing.Size(0, 34)
        Me._progressItem.MinSize = New System.Drawing.Size(54, 34)
        Me._progressItem.Name = "_progressItem"
        Me._progressItem.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 6, 6)
        Me._progressItem.Size = New System.Drawing.Size(960, 34)
        Me._progressItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me._progressItem.TextVisible = False
        '
        '_spacerItem2
        '
        Me._spacerItem2.Location = New System.Drawing.Point(970, 642)
        Me._spacerItem2.MaxSize = New System.Drawing.Size(10, 0)
        Me._spacerItem2.MinSize = New System.Drawing.Size(10, 10)
        Me._spacerItem2.Name = "_spacerItem2"
        Me._spacerItem2.Size = New System.Drawing.Size(10, 34)
        Me._spacerItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        '_refreshTimer
        '
        Me._refreshTimer.Interval = 1000
        '
        '_elapsedTimer2
        '
        Me._elapsedTimer2.Interval = 5000
        '
        '_taskbar
        '
        Me._taskbar.ParentControl = Me
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 744)
        Me.Controls.Add(Me._layoutControl)
        Me.Controls.Add(Me._dockLeft)
        Me.Controls.Add(Me._dockRight)
        Me.Controls.Add(Me._dockBottom)
        Me.Controls.Add(Me._barDockTop)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me._barManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._jobPopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._logPopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._layoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me._layoutControl.ResumeLayout(False)
        Me._splitContainer.Panel1.ResumeLayout(False)
        Me._splitContainer.Panel2.ResumeLayout(False)
        Me._splitContainer.ResumeLayout(False)
        CType(Me._jobsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._jobsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._logGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._logGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._layoutGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._gridItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._logGridItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._spacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._progressItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._spacerItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._svgImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._svgImagesLog, System.ComponentModel.ISupportInitialize).EndInit()
        AddHandler Me.Load, AddressOf ApplyInitialSize
        AddHandler Me.Shown, AddressOf PreventSystemSleep
        AddHandler Me.FormClosing, AddressOf HandleFormClosing
        AddHandler Me._logSaveItem.ItemClick, AddressOf CreateDatabase
        AddHandler Me._settingsItem.ItemClick, AddressOf ShowAboutDialog
        AddHandler Me._contextItem.ItemClick, AddressOf ShowOptions
        AddHandler Me._newJobItem.ItemClick, AddressOf AddJobClick
        AddHandler Me._editJobItem.ItemClick, AddressOf RefreshFromMenu
        AddHandler Me._deleteJobItem.ItemClick, AddressOf DeleteJobClick
        AddHandler Me._moveDownItem.ItemClick, AddressOf MoveJobDown
        AddHandler Me._moveUpItem.ItemClick, AddressOf MoveJobToEnd
        AddHandler Me._refreshItem.ItemClick, AddressOf ShowHelp
        AddHandler Me._pauseItem.ItemClick, AddressOf ShowStatistics
        AddHandler Me._stopItem.ItemClick, AddressOf RequestClose
        AddHandler Me._openItem.ItemClick, AddressOf OpenWorkFolder
        AddHandler Me._copyItem.ItemClick, AddressOf CopyGridSelection
        AddHandler Me._selectAllItem.ItemClick, AddressOf SelectAllRows
        AddHandler Me._exportCsvItem.ItemClick, AddressOf ExportJobsToCsv
        AddHandler Me._exportXlsxItem.ItemClick, AddressOf ExportJobsToExcel
        AddHandler Me._logClearItem.ItemClick, AddressOf ClearLog
        AddHandler Me._aboutItem.ItemClick, AddressOf MessageDisplay.ShowInfoForm
        AddHandler Me._helpItem.ItemClick, AddressOf MessageDisplay.ShowHostForm
        AddHandler Me._updateItem.ItemClick, AddressOf CheckForUpdates
        AddHandler Me._logFolderItem.ItemClick, AddressOf OpenLogFolder
        AddHandler Me._jobPopupMenu.BeforePopup, AddressOf UpdateOpenFolderState
        AddHandler Me._jobsGridView.FocusedRowChanged, AddressOf ShowFocusedJobDetails
        AddHandler Me._jobsGridView.FocusedRowChanged, AddressOf UpdateFolderButtonState
        AddHandler Me._jobsGridView.DoubleClick, AddressOf RefreshOnEvent
        AddHandler Me._jobsGridView.PopupMenuShowing, AddressOf ShowRowContextMenuIfIdle
        AddHandler Me._jobsGridView.CustomRowCellEdit, AddressOf SetStatusCellEditor
        AddHandler Me._logGridView.PopupMenuShowing, AddressOf ShowRowContextMenu
        AddHandler Me._refreshTimer.Tick, AddressOf UpdateElapsedTime
        AddHandler Me._elapsedTimer2.Tick, AddressOf UpdateElapsedTime
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Function GetMainBarManager() As DevExpress.XtraBars.BarManager
        Return _barManager
    End Function

    Private Function GetMainLayoutControl() As DevExpress.XtraLayout.LayoutControl
        Return _layoutControl
    End Function

    ''' <summary>
    ''' The job list: single-select, one row per job.
    ''' </summary>
    Private Function GetSecondGrid() As DevExpress.XtraGrid.GridControl
        Return _jobsGrid
    End Function

    Private Function GetSecondGridView() As DevExpress.XtraGrid.Views.Grid.GridView
        Return _jobsGridView
    End Function

    ''' <summary>
    ''' The log: multi-select, one row per message.
    ''' </summary>
    Private Function GetMainGrid() As DevExpress.XtraGrid.GridControl
        Return _logGrid
    End Function

    Private Function GetMainGridView() As DevExpress.XtraGrid.Views.Grid.GridView
        Return _logGridView
    End Function

    ''' <summary>
    ''' The level column of the log.
    ''' </summary>
    Private Function GetFirstColumn() As DevExpress.XtraGrid.Columns.GridColumn
        Return _columnLevel
    End Function

    Private Function GetImageCollection() As DevExpress.Utils.SvgImageCollection
        Return _svgImagesLog
    End Function

    Private Function GetSecondSvgImages() As DevExpress.Utils.SvgImageCollection
        Return _svgImages
    End Function

    Private Function GetSummaryPanel() As SummaryPanel
        Return _tracker
    End Function

    Private Function GetStatusPanel() As SummaryPanel
        Return _tracker
    End Function

    Private Function GetDetailsControl() As SummaryPanel
        Return _tracker
    End Function

    Private Function GetProgressBar() As DevExpress.XtraEditors.ProgressBarControl
        Return _progressBar
    End Function

    Private Function GetTaskbarHelper() As DevExpress.Utils.Taskbar.TaskbarAssistant
        Return _taskbar
    End Function

    Private Function GetClockTimer() As System.Windows.Forms.Timer
        Return _refreshTimer
    End Function

    Private Function GetSessionTimer() As System.Windows.Forms.Timer
        Return _elapsedTimer2
    End Function

    ''' <summary>
    ''' The menu of a log row.
    ''' </summary>
    Private Function GetFirstPopupMenu() As DevExpress.XtraBars.PopupMenu
        Return _logPopupMenu
    End Function

    ''' <summary>
    ''' The menu of a job row.
    ''' </summary>
    Private Function GetSecondPopupMenu() As DevExpress.XtraBars.PopupMenu
        Return _jobPopupMenu
    End Function

    Private Function GetStatusItem() As DevExpress.XtraBars.BarStaticItem
        Return _statusStaticItem
    End Function

    Private Function GetPopupSubItem() As DevExpress.XtraBars.BarSubItem
        Return _jobsMenu
    End Function

    Private Function GetBarSubItem() As DevExpress.XtraBars.BarSubItem
        Return _logMoreSubItem
    End Function

    Private Function GetSecondPopupSubItem() As DevExpress.XtraBars.BarSubItem
        Return _logSubItem
    End Function

    Private Function GetFirstButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _logSaveItem
    End Function

    Private Function GetSecondButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _settingsItem
    End Function

    Private Function GetThirdButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _newJobItem
    End Function

    Private Function GetFourthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _editJobItem
    End Function

    Private Function GetFifthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _refreshItem
    End Function

    Private Function GetSixthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _pauseItem
    End Function

    Private Function GetSeventhButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _stopItem
    End Function

    Private Function GetEighthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _deleteJobItem
    End Function

    Private Function GetNinthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _openItem
    End Function

    Private Function GetTenthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _logClearItem
    End Function

    Private Function GetEleventhButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _updateItem
    End Function

    Private Function GetTwelfthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _aboutItem
    End Function

    Private Function GetThirteenthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _helpItem
    End Function

    Private Function GetFourteenthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _copyItem
    End Function

    Private Function GetFifteenthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _selectAllItem
    End Function

    Private Function GetSixteenthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _logFolderItem
    End Function

    Private Function GetEighteenthButtonItem() As DevExpress.XtraBars.BarButtonItem
        Return _contextItem
    End Function

    ''' <summary>
    ''' The job command that follows the same states as editing a job: the edit item itself.
    ''' </summary>
    Private Function GetFifthBarButton() As DevExpress.XtraBars.BarButtonItem
        Return _editJobItem
    End Function

    Private Function GetTenthBarButton() As DevExpress.XtraBars.BarButtonItem
        Return _exportXlsxItem
    End Function

    Private Function GetFirstBarButton() As DevExpress.XtraBars.BarButtonItem
        Return _retryItem
    End Function

    Private Function GetSecondBarButton() As DevExpress.XtraBars.BarButtonItem
        Return _cancelItem
    End Function

    Private Function GetThirdBarButton() As DevExpress.XtraBars.BarButtonItem
        Return _moveDownItem
    End Function

    Private Function GetFourthBarButton() As DevExpress.XtraBars.BarButtonItem
        Return _moveUpItem
    End Function

End Class
