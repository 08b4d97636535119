<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceSelectionForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeviceSelectionForm))
        Me.HeaderLabel = New DevExpress.XtraEditors.LabelControl()
        Me.MainLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.DeviceTree = New DevExpress.XtraTreeList.TreeList()
        Me.IndexColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.DescriptionColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TypeColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.StatusColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.SizeColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.PathColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.KeyColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.SortColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ImageList = New DevExpress.Utils.SvgImageCollection(Me.components)
        Me.CancelButton = New DevExpress.XtraEditors.SimpleButton()
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TreeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.HeaderItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TreeSpacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CancelButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BottomSpacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OkButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ButtonSpacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.MenuBarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        CType(Me.DeviceTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeSpacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomSpacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonSpacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MenuBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Appearance.Font = New System.Drawing.Font(StringResources2.GetString(-1982305128), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Appearance.Options.UseFont = True
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 5)
        Me.HeaderLabel.Name = StringResources2.GetString(-1982304986)
        Me.HeaderLabel.Size = New System.Drawing.Size(926, 32)
        Me.HeaderLabel.StyleController = Me.MainLayout
        Me.HeaderLabel.TabIndex = 41
        Me.HeaderLabel.Text = StringResources2.GetString(-1982304946)
        '
        'MainLayout
        '
        Me.MainLayout.Controls.Add(Me.DeviceTree)
        Me.MainLayout.Controls.Add(Me.HeaderLabel)
        Me.MainLayout.Controls.Add(Me.CancelButton)
        Me.MainLayout.Controls.Add(Me.OkButton)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = StringResources2.GetString(-1982308221)
        Me.MainLayout.Root = Me.RootGroup
        Me.MainLayout.Size = New System.Drawing.Size(950, 574)
        Me.MainLayout.TabIndex = 51
        Me.MainLayout.Text = StringResources2.GetString(-1982308179)
        '
        'DeviceTree
        '
        Me.DeviceTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.IndexColumn, Me.DescriptionColumn, Me.TypeColumn, Me.StatusColumn, Me.SizeColumn, Me.PathColumn, Me.KeyColumn, Me.SortColumn})
        Me.DeviceTree.Location = New System.Drawing.Point(12, 41)
        Me.DeviceTree.MenuManager = Me.MenuBarManager
        Me.DeviceTree.Name = StringResources2.GetString(-1982304910)
        Me.DeviceTree.Size = New System.Drawing.Size(926, 481)
        Me.DeviceTree.StateImageList = Me.ImageList
        Me.DeviceTree.TabIndex = 47
        '
        'IndexColumn
        '
        Me.IndexColumn.Caption = StringResources2.GetString(-1982305640)
        Me.IndexColumn.FieldName = StringResources2.GetString(-1982305640)
        Me.IndexColumn.Name = StringResources2.GetString(-1982305644)
        Me.IndexColumn.Visible = True
        Me.IndexColumn.VisibleIndex = 0
        Me.IndexColumn.Width = 72
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Caption = StringResources2.GetString(-1982305659)
        Me.DescriptionColumn.FieldName = StringResources2.GetString(-1982305659)
        Me.DescriptionColumn.Name = StringResources2.GetString(-1982305614)
        Me.DescriptionColumn.Visible = True
        Me.DescriptionColumn.VisibleIndex = 1
        Me.DescriptionColumn.Width = 400
        '
        'TypeColumn
        '
        Me.TypeColumn.Caption = StringResources2.GetString(-1982330021)
        Me.TypeColumn.FieldName = StringResources2.GetString(-1982330021)
        Me.TypeColumn.Name = StringResources2.GetString(-1982305628)
        Me.TypeColumn.Visible = True
        Me.TypeColumn.VisibleIndex = 2
        Me.TypeColumn.Width = 71
        '
        'StatusColumn
        '
        Me.StatusColumn.Caption = StringResources2.GetString(-1982305582)
        Me.StatusColumn.FieldName = StringResources2.GetString(-1982305582)
        Me.StatusColumn.Name = StringResources2.GetString(-1982305599)
        Me.StatusColumn.Visible = True
        Me.StatusColumn.VisibleIndex = 3
        Me.StatusColumn.Width = 77
        '
        'SizeColumn
        '
        Me.SizeColumn.AppearanceCell.Options.UseTextOptions = True
        Me.SizeColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.SizeColumn.Caption = StringResources2.GetString(-1982305551)
        Me.SizeColumn.FieldName = StringResources2.GetString(-1982305551)
        Me.SizeColumn.Name = StringResources2.GetString(-1982305555)
        Me.SizeColumn.Visible = True
        Me.SizeColumn.VisibleIndex = 4
        Me.SizeColumn.Width = 150
        '
        'PathColumn
        '
        Me.PathColumn.Caption = StringResources2.GetString(-1982305766)
        Me.PathColumn.FieldName = StringResources2.GetString(-1982305766)
        Me.PathColumn.Name = StringResources2.GetString(-1982305769)
        Me.PathColumn.Visible = True
        Me.PathColumn.VisibleIndex = 5
        Me.PathColumn.Width = 129
        '
        'KeyColumn
        '
        Me.KeyColumn.Caption = StringResources2.GetString(-1982305787)
        Me.KeyColumn.FieldName = StringResources2.GetString(-1982305737)
        Me.KeyColumn.Name = StringResources2.GetString(-1982305754)
        Me.KeyColumn.OptionsColumn.ShowInCustomizationForm = False
        '
        'SortColumn
        '
        Me.SortColumn.Caption = StringResources2.GetString(-1982305718)
        Me.SortColumn.FieldName = StringResources2.GetString(-1982305718)
        Me.SortColumn.Name = StringResources2.GetString(-1982305665)
        Me.SortColumn.OptionsColumn.ShowInCustomizationForm = False
        Me.SortColumn.SortOrder = System.Windows.Forms.SortOrder.Ascending
        '
        'ImageList
        '
        Me.ImageList.ImageSize = New System.Drawing.Size(22, 22)
        Me.ImageList.Add(StringResources2.GetString(-1982305691), StringResources2.GetString(-1982305400))
        Me.ImageList.Add(StringResources2.GetString(-1982305324), CType(resources.GetObject(StringResources2.GetString(-1982305340)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982332855), CType(resources.GetObject(StringResources2.GetString(-1982305506)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982305486), CType(resources.GetObject(StringResources2.GetString(-1982305501)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982305414), CType(resources.GetObject(StringResources2.GetString(-1982305431)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982306162), CType(resources.GetObject(StringResources2.GetString(-1982306118)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982306096), StringResources2.GetString(-1982306051))
        Me.ImageList.Add(StringResources2.GetString(-1982306302), CType(resources.GetObject(StringResources2.GetString(-1982306253)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982306230), CType(resources.GetObject(StringResources2.GetString(-1982306181)), DevExpress.Utils.Svg.SvgImage))
        Me.ImageList.Add(StringResources2.GetString(-1982305902), CType(resources.GetObject(StringResources2.GetString(-1982305863)), DevExpress.Utils.Svg.SvgImage))
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(842, 536)
        Me.CancelButton.Name = StringResources2.GetString(-1982305834)
        Me.CancelButton.Size = New System.Drawing.Size(96, 26)
        Me.CancelButton.StyleController = Me.MainLayout
        Me.CancelButton.TabIndex = 48
        Me.CancelButton.Text = StringResources2.GetString(-1982305797)
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(738, 536)
        Me.OkButton.Name = StringResources2.GetString(-1982308197)
        Me.OkButton.Size = New System.Drawing.Size(96, 26)
        Me.OkButton.StyleController = Me.MainLayout
        Me.OkButton.TabIndex = 49
        Me.OkButton.Text = StringResources2.GetString(-1982308216)
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TreeItem, Me.HeaderItem, Me.TreeSpacerItem, Me.CancelButtonItem, Me.BottomSpacerItem, Me.OkButtonItem, Me.ButtonSpacerItem})
        Me.RootGroup.Name = StringResources2.GetString(-1982308240)
        Me.RootGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 3, 10)
        Me.RootGroup.Size = New System.Drawing.Size(950, 574)
        Me.RootGroup.TextVisible = False
        '
        'TreeItem
        '
        Me.TreeItem.Control = Me.DeviceTree
        Me.TreeItem.Location = New System.Drawing.Point(0, 36)
        Me.TreeItem.Name = StringResources2.GetString(-1982307949)
        Me.TreeItem.Size = New System.Drawing.Size(930, 485)
        Me.TreeItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TreeItem.TextVisible = False
        '
        'HeaderItem
        '
        Me.HeaderItem.Control = Me.HeaderLabel
        Me.HeaderItem.Location = New System.Drawing.Point(0, 0)
        Me.HeaderItem.MaxSize = New System.Drawing.Size(0, 36)
        Me.HeaderItem.MinSize = New System.Drawing.Size(90, 36)
        Me.HeaderItem.Name = StringResources2.GetString(-1982305802)
        Me.HeaderItem.Size = New System.Drawing.Size(930, 36)
        Me.HeaderItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.HeaderItem.TextSize = New System.Drawing.Size(0, 0)
        Me.HeaderItem.TextVisible = False
        '
        'TreeSpacerItem
        '
        Me.TreeSpacerItem.AllowHotTrack = False
        Me.TreeSpacerItem.Location = New System.Drawing.Point(0, 521)
        Me.TreeSpacerItem.MaxSize = New System.Drawing.Size(0, 10)
        Me.TreeSpacerItem.MinSize = New System.Drawing.Size(104, 10)
        Me.TreeSpacerItem.Name = StringResources2.GetString(-1982308093)
        Me.TreeSpacerItem.Size = New System.Drawing.Size(930, 10)
        Me.TreeSpacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TreeSpacerItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'CancelButtonItem
        '
        Me.CancelButtonItem.Control = Me.CancelButton
        Me.CancelButtonItem.Location = New System.Drawing.Point(830, 531)
        Me.CancelButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.Name = StringResources2.GetString(-1982308072)
        Me.CancelButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.CancelButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CancelButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CancelButtonItem.TextVisible = False
        '
        'BottomSpacerItem
        '
        Me.BottomSpacerItem.AllowHotTrack = False
        Me.BottomSpacerItem.Location = New System.Drawing.Point(0, 531)
        Me.BottomSpacerItem.MaxSize = New System.Drawing.Size(0, 30)
        Me.BottomSpacerItem.MinSize = New System.Drawing.Size(10, 30)
        Me.BottomSpacerItem.Name = StringResources2.GetString(-1982307854)
        Me.BottomSpacerItem.Size = New System.Drawing.Size(726, 30)
        Me.BottomSpacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.BottomSpacerItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'OkButtonItem
        '
        Me.OkButtonItem.Control = Me.OkButton
        Me.OkButtonItem.Location = New System.Drawing.Point(726, 531)
        Me.OkButtonItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.MinSize = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.Name = StringResources2.GetString(-1982307893)
        Me.OkButtonItem.Size = New System.Drawing.Size(100, 30)
        Me.OkButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.OkButtonItem.TextVisible = False
        '
        'ButtonSpacerItem
        '
        Me.ButtonSpacerItem.AllowHotTrack = False
        Me.ButtonSpacerItem.Location = New System.Drawing.Point(826, 531)
        Me.ButtonSpacerItem.MaxSize = New System.Drawing.Size(4, 0)
        Me.ButtonSpacerItem.MinSize = New System.Drawing.Size(4, 24)
        Me.ButtonSpacerItem.Name = StringResources2.GetString(-1982308243)
        Me.ButtonSpacerItem.Size = New System.Drawing.Size(4, 30)
        Me.ButtonSpacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ButtonSpacerItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'MenuBarManager
        '
        Me.MenuBarManager.DockControls.Add(Me.TopDock)
        Me.MenuBarManager.DockControls.Add(Me.BottomDock)
        Me.MenuBarManager.DockControls.Add(Me.LeftDock)
        Me.MenuBarManager.DockControls.Add(Me.RightDock)
        Me.MenuBarManager.Form = Me
        '
        'TopDock
        '
        Me.TopDock.CausesValidation = False
        Me.TopDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopDock.Location = New System.Drawing.Point(0, 0)
        Me.TopDock.Manager = Me.MenuBarManager
        Me.TopDock.Size = New System.Drawing.Size(950, 0)
        '
        'BottomDock
        '
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomDock.Location = New System.Drawing.Point(0, 574)
        Me.BottomDock.Manager = Me.MenuBarManager
        Me.BottomDock.Size = New System.Drawing.Size(950, 0)
        '
        'LeftDock
        '
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.MenuBarManager
        Me.LeftDock.Size = New System.Drawing.Size(0, 574)
        '
        'RightDock
        '
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightDock.Location = New System.Drawing.Point(950, 0)
        Me.RightDock.Manager = Me.MenuBarManager
        Me.RightDock.Size = New System.Drawing.Size(0, 574)
        '
        'DeviceSelectionForm
        '
        Me.AcceptButton = Me.OkButton
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(950, 574)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.LeftDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.TopDock)
        Me.Font = New System.Drawing.Font(StringResources2.GetString(-1982305128), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.SvgImage = CType(resources.GetObject(StringResources2.GetString(-1982306040)), DevExpress.Utils.Svg.SvgImage)
        Me.MinimumSize = New System.Drawing.Size(694, 444)
        Me.Name = StringResources2.GetString(-1982306014)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringResources2.GetString(-1982305975)
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        CType(Me.DeviceTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeSpacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomSpacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonSpacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MenuBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HeaderLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MainLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DeviceTree As DevExpress.XtraTreeList.TreeList
    Friend Shadows WithEvents CancelButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TreeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BottomSpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents HeaderItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TreeSpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CancelButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents OkButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ButtonSpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents IndexColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents DescriptionColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TypeColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents StatusColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SizeColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents PathColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ImageList As DevExpress.Utils.SvgImageCollection
    Friend WithEvents KeyColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SortColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents MenuBarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl
End Class
