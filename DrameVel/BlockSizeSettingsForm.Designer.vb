<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial NotInheritable Class BlockSizeSettingsForm
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockSizeSettingsForm))
        Me.MainLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.Tabs = New DevExpress.XtraBars.Navigation.TabPane()
        Me.TabPage = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.PageLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.ByteCountEdit = New DevExpress.XtraEditors.TextEdit()
        Me.BlockSizeEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.InfoPanel = New SeparatorLabel()
        Me.ModeEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.EnableCheck = New DevExpress.XtraEditors.CheckEdit()
        Me.PageLayoutRoot = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.InfoPanelItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Separator = New DevExpress.XtraLayout.SimpleSeparator()
        Me.TopSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.HeaderSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TitleItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BlockSizeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ByteCountItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ByteCountSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TrailingSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ModeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EnableCheckItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LowerSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CheckSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ButtonSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CancelButton = New DevExpress.XtraEditors.SimpleButton()
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ResetButton = New DevExpress.XtraEditors.SimpleButton()
        Me.MainLayoutRoot = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TabsItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TabPaneBottomSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CancelButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CancelButtonSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OkButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LeadingSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ResetButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ContentGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.DockManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabs.SuspendLayout()
        Me.TabPage.SuspendLayout()
        CType(Me.PageLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageLayout.SuspendLayout()
        CType(Me.ByteCountEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BlockSizeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnableCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageLayoutRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoPanelItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Separator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BlockSizeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ByteCountItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ByteCountSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrailingSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnableCheckItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowerSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainLayoutRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabsItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabPaneBottomSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelButtonSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeadingSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResetButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContentGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.Controls.Add(Me.Tabs)
        Me.MainLayout.Controls.Add(Me.CancelButton)
        Me.MainLayout.Controls.Add(Me.OkButton)
        Me.MainLayout.Controls.Add(Me.ResetButton)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = StringResources2.GetString(-1982308221)
        Me.MainLayout.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1037, 89, 650, 400)
        Me.MainLayout.Root = Me.MainLayoutRoot
        Me.MainLayout.Size = New System.Drawing.Size(597, 342)
        Me.MainLayout.TabIndex = 0
        Me.MainLayout.Text = StringResources2.GetString(-1982308179)
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.TabPage)
        Me.Tabs.Location = New System.Drawing.Point(12, 12)
        Me.Tabs.Name = StringResources2.GetString(-1982284737)
        Me.Tabs.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.TabPage})
        Me.Tabs.RegularSize = New System.Drawing.Size(573, 278)
        Me.Tabs.SelectedPage = Me.TabPage
        Me.Tabs.Size = New System.Drawing.Size(573, 278)
        Me.Tabs.TabIndex = 4
        Me.Tabs.Text = StringResources2.GetString(-1982284765)
        '
        'TabPage
        '
        Me.TabPage.Caption = StringResources2.GetString(-1982284720)
        Me.TabPage.Controls.Add(Me.PageLayout)
        Me.TabPage.Name = StringResources2.GetString(-1982284679)
        Me.TabPage.Size = New System.Drawing.Size(573, 251)
        '
        'PageLayout
        '
        Me.PageLayout.Controls.Add(Me.ByteCountEdit)
        Me.PageLayout.Controls.Add(Me.BlockSizeEdit)
        Me.PageLayout.Controls.Add(Me.TitleLabel)
        Me.PageLayout.Controls.Add(Me.InfoPanel)
        Me.PageLayout.Controls.Add(Me.ModeEdit)
        Me.PageLayout.Controls.Add(Me.EnableCheck)
        Me.PageLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageLayout.Location = New System.Drawing.Point(0, 0)
        Me.PageLayout.Name = StringResources2.GetString(-1982284700)
        Me.PageLayout.Root = Me.PageLayoutRoot
        Me.PageLayout.Size = New System.Drawing.Size(573, 251)
        Me.PageLayout.TabIndex = 0
        Me.PageLayout.Text = StringResources2.GetString(-1982284358)
        '
        'ByteCountEdit
        '
        Me.ByteCountEdit.EditValue = StringResources2.GetString(-1982320308)
        Me.ByteCountEdit.Location = New System.Drawing.Point(325, 61)
        Me.ByteCountEdit.MaximumSize = New System.Drawing.Size(0, 24)
        Me.ByteCountEdit.MinimumSize = New System.Drawing.Size(0, 24)
        Me.ByteCountEdit.Name = StringResources2.GetString(-1982284383)
        Me.ByteCountEdit.Properties.ReadOnly = True
        Me.ByteCountEdit.Size = New System.Drawing.Size(96, 24)
        Me.ByteCountEdit.StyleController = Me.PageLayout
        Me.ByteCountEdit.TabIndex = 11
        '
        'BlockSizeEdit
        '
        Me.BlockSizeEdit.Location = New System.Drawing.Point(152, 61)
        Me.BlockSizeEdit.MaximumSize = New System.Drawing.Size(0, 24)
        Me.BlockSizeEdit.MinimumSize = New System.Drawing.Size(0, 24)
        Me.BlockSizeEdit.Name = StringResources2.GetString(-1982284331)
        Me.BlockSizeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.BlockSizeEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.BlockSizeEdit.Size = New System.Drawing.Size(159, 24)
        Me.BlockSizeEdit.StyleController = Me.PageLayout
        Me.BlockSizeEdit.TabIndex = 10
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font(StringResources2.GetString(-1982308144), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 17)
        Me.TitleLabel.Name = StringResources2.GetString(-1982284291)
        Me.TitleLabel.Size = New System.Drawing.Size(549, 24)
        Me.TitleLabel.TabIndex = 9
        Me.TitleLabel.Text = StringResources2.GetString(-1982284519)
        '
        'InfoPanel
        '
        Me.InfoPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoPanel.Location = New System.Drawing.Point(12, 106)
        Me.InfoPanel.Name = StringResources2.GetString(-1982284543)
        Me.InfoPanel.Size = New System.Drawing.Size(549, 42)
        Me.InfoPanel.TabIndex = 4
        Me.InfoPanel.TabStop = False
        Me.InfoPanel.SetForeColor(System.Drawing.Color.FromArgb(226, 54, 66))
        Me.InfoPanel.Text = StringResources2.GetString(-1982284511)
        '
        'ModeEdit
        '
        Me.ModeEdit.Location = New System.Drawing.Point(152, 154)
        Me.ModeEdit.MaximumSize = New System.Drawing.Size(0, 24)
        Me.ModeEdit.MinimumSize = New System.Drawing.Size(0, 24)
        Me.ModeEdit.Name = StringResources2.GetString(-1982284457)
        Me.ModeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ModeEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ModeEdit.Size = New System.Drawing.Size(159, 24)
        Me.ModeEdit.StyleController = Me.PageLayout
        Me.ModeEdit.TabIndex = 12
        '
        'EnableCheck
        '
        Me.EnableCheck.Location = New System.Drawing.Point(362, 155)
        Me.EnableCheck.Name = StringResources2.GetString(-1982284419)
        Me.EnableCheck.Properties.Caption = StringResources2.GetString(-1982285162)
        Me.EnableCheck.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.EnableCheck.Size = New System.Drawing.Size(199, 20)
        Me.EnableCheck.StyleController = Me.PageLayout
        Me.EnableCheck.TabIndex = 13
        '
        'PageLayoutRoot
        '
        Me.PageLayoutRoot.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.PageLayoutRoot.GroupBordersVisible = False
        Me.PageLayoutRoot.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.InfoPanelItem, Me.Separator, Me.TopSpacer, Me.HeaderSpacer, Me.TitleItem, Me.BlockSizeItem, Me.ByteCountItem, Me.ByteCountSpacer, Me.TrailingSpacer, Me.ModeItem, Me.EnableCheckItem, Me.LowerSpacer, Me.CheckSpacer, Me.ButtonSpacer})
        Me.PageLayoutRoot.Name = StringResources2.GetString(-1982308240)
        Me.PageLayoutRoot.OptionsItemText.TextToControlDistance = 25
        Me.PageLayoutRoot.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 15, 10)
        Me.PageLayoutRoot.Size = New System.Drawing.Size(573, 251)
        Me.PageLayoutRoot.TextVisible = False
        '
        'InfoPanelItem
        '
        Me.InfoPanelItem.Control = Me.InfoPanel
        Me.InfoPanelItem.Location = New System.Drawing.Point(0, 89)
        Me.InfoPanelItem.MaxSize = New System.Drawing.Size(0, 46)
        Me.InfoPanelItem.MinSize = New System.Drawing.Size(104, 46)
        Me.InfoPanelItem.Name = StringResources2.GetString(-1982285137)
        Me.InfoPanelItem.Size = New System.Drawing.Size(553, 46)
        Me.InfoPanelItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.InfoPanelItem.TextSize = New System.Drawing.Size(0, 0)
        Me.InfoPanelItem.TextVisible = False
        '
        'Separator
        '
        Me.Separator.AllowHotTrack = False
        Me.Separator.Location = New System.Drawing.Point(0, 28)
        Me.Separator.Name = StringResources2.GetString(-1982285063)
        Me.Separator.Size = New System.Drawing.Size(553, 1)
        Me.Separator.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 0)
        '
        'TopSpacer
        '
        Me.TopSpacer.AllowHotTrack = False
        Me.TopSpacer.Location = New System.Drawing.Point(0, 29)
        Me.TopSpacer.MaxSize = New System.Drawing.Size(0, 13)
        Me.TopSpacer.MinSize = New System.Drawing.Size(104, 13)
        Me.TopSpacer.Name = StringResources2.GetString(-1982285074)
        Me.TopSpacer.Size = New System.Drawing.Size(553, 13)
        Me.TopSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TopSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'HeaderSpacer
        '
        Me.HeaderSpacer.AllowHotTrack = False
        Me.HeaderSpacer.Location = New System.Drawing.Point(0, 74)
        Me.HeaderSpacer.MaxSize = New System.Drawing.Size(0, 15)
        Me.HeaderSpacer.MinSize = New System.Drawing.Size(104, 15)
        Me.HeaderSpacer.Name = StringResources2.GetString(-1982285292)
        Me.HeaderSpacer.Size = New System.Drawing.Size(553, 15)
        Me.HeaderSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.HeaderSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'TitleItem
        '
        Me.TitleItem.Control = Me.TitleLabel
        Me.TitleItem.Location = New System.Drawing.Point(0, 0)
        Me.TitleItem.MaxSize = New System.Drawing.Size(0, 28)
        Me.TitleItem.MinSize = New System.Drawing.Size(24, 28)
        Me.TitleItem.Name = StringResources2.GetString(-1982285254)
        Me.TitleItem.Size = New System.Drawing.Size(553, 28)
        Me.TitleItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TitleItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TitleItem.TextVisible = False
        '
        'BlockSizeItem
        '
        Me.BlockSizeItem.Control = Me.BlockSizeEdit
        Me.BlockSizeItem.Location = New System.Drawing.Point(0, 42)
        Me.BlockSizeItem.MinSize = New System.Drawing.Size(194, 32)
        Me.BlockSizeItem.Name = StringResources2.GetString(-1982285232)
        Me.BlockSizeItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.BlockSizeItem.Size = New System.Drawing.Size(303, 32)
        Me.BlockSizeItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.BlockSizeItem.Text = StringResources2.GetString(-1982285198)
        Me.BlockSizeItem.TextSize = New System.Drawing.Size(93, 13)
        '
        'ByteCountItem
        '
        Me.ByteCountItem.Control = Me.ByteCountEdit
        Me.ByteCountItem.Location = New System.Drawing.Point(313, 42)
        Me.ByteCountItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.ByteCountItem.MinSize = New System.Drawing.Size(54, 32)
        Me.ByteCountItem.Name = StringResources2.GetString(-1982284897)
        Me.ByteCountItem.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4)
        Me.ByteCountItem.Size = New System.Drawing.Size(100, 32)
        Me.ByteCountItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ByteCountItem.TextSize = New System.Drawing.Size(0, 0)
        Me.ByteCountItem.TextVisible = False
        '
        'ByteCountSpacer
        '
        Me.ByteCountSpacer.AllowHotTrack = False
        Me.ByteCountSpacer.Location = New System.Drawing.Point(303, 42)
        Me.ByteCountSpacer.MaxSize = New System.Drawing.Size(10, 32)
        Me.ByteCountSpacer.MinSize = New System.Drawing.Size(10, 32)
        Me.ByteCountSpacer.Name = StringResources2.GetString(-1982307910)
        Me.ByteCountSpacer.Size = New System.Drawing.Size(10, 32)
        Me.ByteCountSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ByteCountSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'TrailingSpacer
        '
        Me.TrailingSpacer.AllowHotTrack = False
        Me.TrailingSpacer.Location = New System.Drawing.Point(413, 42)
        Me.TrailingSpacer.MinSize = New System.Drawing.Size(104, 24)
        Me.TrailingSpacer.Name = StringResources2.GetString(-1982310268)
        Me.TrailingSpacer.Size = New System.Drawing.Size(140, 32)
        Me.TrailingSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TrailingSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'ModeItem
        '
        Me.ModeItem.Control = Me.ModeEdit
        Me.ModeItem.Location = New System.Drawing.Point(0, 135)
        Me.ModeItem.MinSize = New System.Drawing.Size(194, 32)
        Me.ModeItem.Name = StringResources2.GetString(-1982284867)
        Me.ModeItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.ModeItem.Size = New System.Drawing.Size(303, 32)
        Me.ModeItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ModeItem.Text = StringResources2.GetString(-1982284835)
        Me.ModeItem.TextSize = New System.Drawing.Size(93, 13)
        '
        'EnableCheckItem
        '
        Me.EnableCheckItem.Control = Me.EnableCheck
        Me.EnableCheckItem.Location = New System.Drawing.Point(350, 135)
        Me.EnableCheckItem.MaxSize = New System.Drawing.Size(203, 32)
        Me.EnableCheckItem.MinSize = New System.Drawing.Size(203, 32)
        Me.EnableCheckItem.Name = StringResources2.GetString(-1982284854)
        Me.EnableCheckItem.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 4)
        Me.EnableCheckItem.Size = New System.Drawing.Size(203, 32)
        Me.EnableCheckItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EnableCheckItem.TextSize = New System.Drawing.Size(0, 0)
        Me.EnableCheckItem.TextVisible = False
        '
        'LowerSpacer
        '
        Me.LowerSpacer.AllowHotTrack = False
        Me.LowerSpacer.Location = New System.Drawing.Point(0, 167)
        Me.LowerSpacer.MinSize = New System.Drawing.Size(104, 24)
        Me.LowerSpacer.Name = StringResources2.GetString(-1982310300)
        Me.LowerSpacer.Size = New System.Drawing.Size(553, 29)
        Me.LowerSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LowerSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'CheckSpacer
        '
        Me.CheckSpacer.AllowHotTrack = False
        Me.CheckSpacer.Location = New System.Drawing.Point(0, 196)
        Me.CheckSpacer.MinSize = New System.Drawing.Size(104, 24)
        Me.CheckSpacer.Name = StringResources2.GetString(-1982285039)
        Me.CheckSpacer.Size = New System.Drawing.Size(553, 30)
        Me.CheckSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CheckSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'ButtonSpacer
        '
        Me.ButtonSpacer.AllowHotTrack = False
        Me.ButtonSpacer.Location = New System.Drawing.Point(303, 135)
        Me.ButtonSpacer.Name = StringResources2.GetString(-1982310274)
        Me.ButtonSpacer.Size = New System.Drawing.Size(47, 32)
        Me.ButtonSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(489, 304)
        Me.CancelButton.Name = StringResources2.GetString(-1982305834)
        Me.CancelButton.Size = New System.Drawing.Size(96, 26)
        Me.CancelButton.StyleController = Me.MainLayout
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = StringResources2.GetString(-1982305797)
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(385, 304)
        Me.OkButton.Name = StringResources2.GetString(-1982308197)
        Me.OkButton.Size = New System.Drawing.Size(96, 26)
        Me.OkButton.StyleController = Me.MainLayout
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = StringResources2.GetString(-1982308216)
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(12, 304)
        Me.ResetButton.Name = StringResources2.GetString(-1982285050)
        Me.ResetButton.Size = New System.Drawing.Size(96, 26)
        Me.ResetButton.StyleController = Me.MainLayout
        Me.ResetButton.TabIndex = 14
        Me.ResetButton.Text = StringResources2.GetString(-1982285014)
        '
        'MainLayoutRoot
        '
        Me.MainLayoutRoot.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.MainLayoutRoot.GroupBordersVisible = False
        Me.MainLayoutRoot.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TabsItem, Me.TabPaneBottomSpacer, Me.CancelButtonItem, Me.CancelButtonSpacer, Me.OkButtonItem, Me.LeadingSpacer, Me.ResetButtonItem})
        Me.MainLayoutRoot.Name = StringResources2.GetString(-1982308240)
        Me.MainLayoutRoot.Size = New System.Drawing.Size(597, 342)
        Me.MainLayoutRoot.TextVisible = False
        '
        'TabsItem
        '
        Me.TabsItem.Control = Me.Tabs
        Me.TabsItem.Location = New System.Drawing.Point(0, 0)
        Me.TabsItem.Name = StringResources2.GetString(-1982284968)
        Me.TabsItem.Size = New System.Drawing.Size(577, 282)
        Me.TabsItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TabsItem.TextVisible = False
        '
        'TabPaneBottomSpacer
        '
        Me.TabPaneBottomSpacer.AllowHotTrack = False
        Me.TabPaneBottomSpacer.Location = New System.Drawing.Point(0, 282)
        Me.TabPaneBottomSpacer.MaxSize = New System.Drawing.Size(0, 10)
        Me.TabPaneBottomSpacer.MinSize = New System.Drawing.Size(104, 10)
        Me.TabPaneBottomSpacer.Name = StringResources2.GetString(-1982308243)
        Me.TabPaneBottomSpacer.Size = New System.Drawing.Size(577, 10)
        Me.TabPaneBottomSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TabPaneBottomSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'CancelButtonItem
        '
        Me.CancelButtonItem.Control = Me.CancelButton
        Me.CancelButtonItem.CustomizationFormText = StringResources2.GetString(-1982309851)
        Me.CancelButtonItem.Location = New System.Drawing.Point(477, 292)
        Me.CancelButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.Name = StringResources2.GetString(-1982309851)
        Me.CancelButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CancelButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CancelButtonItem.TextVisible = False
        '
        'CancelButtonSpacer
        '
        Me.CancelButtonSpacer.AllowHotTrack = False
        Me.CancelButtonSpacer.Location = New System.Drawing.Point(473, 292)
        Me.CancelButtonSpacer.MaxSize = New System.Drawing.Size(4, 30)
        Me.CancelButtonSpacer.MinSize = New System.Drawing.Size(4, 30)
        Me.CancelButtonSpacer.Name = StringResources2.GetString(-1982308093)
        Me.CancelButtonSpacer.Size = New System.Drawing.Size(4, 30)
        Me.CancelButtonSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CancelButtonSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'OkButtonItem
        '
        Me.OkButtonItem.Control = Me.OkButton
        Me.OkButtonItem.Location = New System.Drawing.Point(373, 292)
        Me.OkButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.Name = StringResources2.GetString(-1982309824)
        Me.OkButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.OkButtonItem.TextVisible = False
        '
        'LeadingSpacer
        '
        Me.LeadingSpacer.AllowHotTrack = False
        Me.LeadingSpacer.Location = New System.Drawing.Point(100, 292)
        Me.LeadingSpacer.MaxSize = New System.Drawing.Size(0, 30)
        Me.LeadingSpacer.MinSize = New System.Drawing.Size(10, 30)
        Me.LeadingSpacer.Name = StringResources2.GetString(-1982307854)
        Me.LeadingSpacer.Size = New System.Drawing.Size(273, 30)
        Me.LeadingSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LeadingSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'ResetButtonItem
        '
        Me.ResetButtonItem.Control = Me.ResetButton
        Me.ResetButtonItem.Location = New System.Drawing.Point(0, 292)
        Me.ResetButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.ResetButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.ResetButtonItem.Name = StringResources2.GetString(-1982284986)
        Me.ResetButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.ResetButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ResetButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.ResetButtonItem.TextVisible = False
        '
        'ContentGroup
        '
        Me.ContentGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.ContentGroup.GroupBordersVisible = False
        Me.ContentGroup.Location = New System.Drawing.Point(0, 0)
        Me.ContentGroup.Name = StringResources2.GetString(-1982284956)
        Me.ContentGroup.Size = New System.Drawing.Size(563, 247)
        Me.ContentGroup.TextVisible = False
        '
        'DockManager
        '
        Me.DockManager.DockControls.Add(Me.TopDock)
        Me.DockManager.DockControls.Add(Me.BottomDock)
        Me.DockManager.DockControls.Add(Me.LeftDock)
        Me.DockManager.DockControls.Add(Me.RightDock)
        Me.DockManager.Form = Me
        '
        'TopDock
        '
        Me.TopDock.CausesValidation = False
        Me.TopDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopDock.Location = New System.Drawing.Point(0, 0)
        Me.TopDock.Manager = Me.DockManager
        Me.TopDock.Size = New System.Drawing.Size(597, 0)
        '
        'BottomDock
        '
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomDock.Location = New System.Drawing.Point(0, 342)
        Me.BottomDock.Manager = Me.DockManager
        Me.BottomDock.Size = New System.Drawing.Size(597, 0)
        '
        'LeftDock
        '
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.DockManager
        Me.LeftDock.Size = New System.Drawing.Size(0, 342)
        '
        'RightDock
        '
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightDock.Location = New System.Drawing.Point(597, 0)
        Me.RightDock.Manager = Me.DockManager
        Me.RightDock.Size = New System.Drawing.Size(0, 342)
        '
        'BlockSizeSettingsForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(597, 342)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.LeftDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.TopDock)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.SvgImage = CType(resources.GetObject(StringResources2.GetString(-1982285682)), DevExpress.Utils.Svg.SvgImage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringResources2.GetString(-1982285657)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringResources2.GetString(-1982285623)
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabs.ResumeLayout(False)
        Me.TabPage.ResumeLayout(False)
        CType(Me.PageLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageLayout.ResumeLayout(False)
        CType(Me.ByteCountEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BlockSizeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnableCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageLayoutRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoPanelItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Separator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BlockSizeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ByteCountItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ByteCountSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrailingSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnableCheckItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowerSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainLayoutRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabsItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabPaneBottomSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelButtonSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeadingSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResetButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContentGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MainLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents MainLayoutRoot As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Tabs As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents TabPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents TabsItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LeadingSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend Shadows WithEvents CancelButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TabPaneBottomSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CancelButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CancelButtonSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents OkButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PageLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents PageLayoutRoot As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ContentGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents InfoPanel As SeparatorLabel
    Friend WithEvents InfoPanelItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Separator As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents TopSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents HeaderSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LowerSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BlockSizeEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BlockSizeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ByteCountEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ByteCountItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ByteCountSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TrailingSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ModeEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents EnableCheck As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ResetButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ModeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EnableCheckItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ButtonSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ResetButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DockManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl

End Class
