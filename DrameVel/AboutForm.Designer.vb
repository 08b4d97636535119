Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Columns

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AboutForm
    Inherits XtraForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents HeaderSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents HeaderPicture As System.Windows.Forms.PictureBox
    Friend WithEvents InfoMemo As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OkButtonItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BottomSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TitleItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents InfoItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TreeGapSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents InfoTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TreeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NameColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ValueColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ButtonGapSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents IconCollection As DevExpress.Utils.SvgImageCollection
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.InfoTree = New DevExpress.XtraTreeList.TreeList()
        Me.NameColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ValueColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.InfoMemo = New DevExpress.XtraEditors.MemoEdit()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.HeaderSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OkButtonItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BottomSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TitleItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.InfoItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TreeGapSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TreeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ButtonGapSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.HeaderPicture = New System.Windows.Forms.PictureBox()
        Me.IconCollection = New DevExpress.Utils.SvgImageCollection(Me.components)
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.InfoTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoMemo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeGapSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonGapSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(496, 475)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(88, 26)
        Me.OkButton.StyleController = Me.LayoutControl
        Me.OkButton.TabIndex = 42
        Me.OkButton.Text = "OK"
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.InfoTree)
        Me.LayoutControl.Controls.Add(Me.InfoMemo)
        Me.LayoutControl.Controls.Add(Me.TitleLabel)
        Me.LayoutControl.Controls.Add(Me.OkButton)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 103)
        Me.LayoutControl.Name = "OkButton"
        Me.LayoutControl.Root = Me.RootGroup
        Me.LayoutControl.Size = New System.Drawing.Size(596, 513)
        Me.LayoutControl.TabIndex = 43
        Me.LayoutControl.Text = "LayoutControl"
        '
        'InfoTree
        '
        Me.InfoTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.NameColumn, Me.ValueColumn})
        Me.InfoTree.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoTree.Location = New System.Drawing.Point(12, 38)
        Me.InfoTree.MenuManager = Me.BarManager
        Me.InfoTree.Name = "InfoTree"
        Me.InfoTree.Size = New System.Drawing.Size(572, 354)
        Me.InfoTree.TabIndex = 45
        '
        'NameColumn
        '
        Me.NameColumn.Caption = "Property"
        Me.NameColumn.FieldName = "Property"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.Visible = True
        Me.NameColumn.VisibleIndex = 0
        '
        'ValueColumn
        '
        Me.ValueColumn.Caption = "Property"
        Me.ValueColumn.FieldName = "Property"
        Me.ValueColumn.Name = "ValueColumn"
        Me.ValueColumn.Visible = True
        Me.ValueColumn.VisibleIndex = 1
        '
        'InfoMemo
        '
        Me.InfoMemo.Location = New System.Drawing.Point(12, 403)
        Me.InfoMemo.Name = "InfoMemo"
        Me.InfoMemo.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoMemo.Properties.Appearance.Options.UseFont = True
        Me.InfoMemo.Properties.ReadOnly = True
        Me.InfoMemo.Size = New System.Drawing.Size(572, 59)
        Me.InfoMemo.StyleController = Me.LayoutControl
        Me.InfoMemo.TabIndex = 44
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 10)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(400, 24)
        Me.TitleLabel.TabIndex = 43
        Me.TitleLabel.Text = "(Assembly Name)"
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.HeaderSpacer, Me.OkButtonItem, Me.BottomSpacer, Me.TitleItem, Me.InfoItem, Me.TreeGapSpacer, Me.TreeItem, Me.ButtonGapSpacer})
        Me.RootGroup.Name = "RootGroup"
        Me.RootGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 8, 10)
        Me.RootGroup.Size = New System.Drawing.Size(596, 513)
        Me.RootGroup.TextVisible = False
        '
        'HeaderSpacer
        '
        Me.HeaderSpacer.AllowHotTrack = False
        Me.HeaderSpacer.Location = New System.Drawing.Point(404, 0)
        Me.HeaderSpacer.Name = "HeaderSpacer"
        Me.HeaderSpacer.Size = New System.Drawing.Size(172, 28)
        Me.HeaderSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'OkButtonItem
        '
        Me.OkButtonItem.Control = Me.OkButton
        Me.OkButtonItem.Location = New System.Drawing.Point(484, 465)
        Me.OkButtonItem.MaxSize = New System.Drawing.Size(92, 30)
        Me.OkButtonItem.MinSize = New System.Drawing.Size(92, 30)
        Me.OkButtonItem.Name = "OkButtonItem"
        Me.OkButtonItem.Size = New System.Drawing.Size(92, 30)
        Me.OkButtonItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkButtonItem.TextSize = New System.Drawing.Size(0, 0)
        Me.OkButtonItem.TextVisible = False
        '
        'BottomSpacer
        '
        Me.BottomSpacer.AllowHotTrack = False
        Me.BottomSpacer.Location = New System.Drawing.Point(0, 465)
        Me.BottomSpacer.Name = "BottomSpacer"
        Me.BottomSpacer.Size = New System.Drawing.Size(484, 30)
        Me.BottomSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'TitleItem
        '
        Me.TitleItem.Control = Me.TitleLabel
        Me.TitleItem.Location = New System.Drawing.Point(0, 0)
        Me.TitleItem.MaxSize = New System.Drawing.Size(0, 28)
        Me.TitleItem.MinSize = New System.Drawing.Size(24, 28)
        Me.TitleItem.Name = "TitleItem"
        Me.TitleItem.Size = New System.Drawing.Size(404, 28)
        Me.TitleItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TitleItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TitleItem.TextVisible = False
        '
        'InfoItem
        '
        Me.InfoItem.Control = Me.InfoMemo
        Me.InfoItem.Location = New System.Drawing.Point(0, 393)
        Me.InfoItem.MaxSize = New System.Drawing.Size(0, 63)
        Me.InfoItem.MinSize = New System.Drawing.Size(14, 63)
        Me.InfoItem.Name = "InfoItem"
        Me.InfoItem.Size = New System.Drawing.Size(576, 63)
        Me.InfoItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.InfoItem.TextSize = New System.Drawing.Size(0, 0)
        Me.InfoItem.TextVisible = False
        '
        'TreeGapSpacer
        '
        Me.TreeGapSpacer.AllowHotTrack = False
        Me.TreeGapSpacer.Location = New System.Drawing.Point(0, 456)
        Me.TreeGapSpacer.MaxSize = New System.Drawing.Size(0, 9)
        Me.TreeGapSpacer.MinSize = New System.Drawing.Size(104, 9)
        Me.TreeGapSpacer.Name = "TreeGapSpacer"
        Me.TreeGapSpacer.Size = New System.Drawing.Size(576, 9)
        Me.TreeGapSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TreeGapSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'TreeItem
        '
        Me.TreeItem.Control = Me.InfoTree
        Me.TreeItem.Location = New System.Drawing.Point(0, 28)
        Me.TreeItem.MinSize = New System.Drawing.Size(104, 24)
        Me.TreeItem.Name = "TreeItem"
        Me.TreeItem.Size = New System.Drawing.Size(576, 358)
        Me.TreeItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TreeItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TreeItem.TextVisible = False
        '
        'ButtonGapSpacer
        '
        Me.ButtonGapSpacer.AllowHotTrack = False
        Me.ButtonGapSpacer.Location = New System.Drawing.Point(0, 386)
        Me.ButtonGapSpacer.MaxSize = New System.Drawing.Size(0, 7)
        Me.ButtonGapSpacer.MinSize = New System.Drawing.Size(104, 7)
        Me.ButtonGapSpacer.Name = "ButtonGapSpacer"
        Me.ButtonGapSpacer.Size = New System.Drawing.Size(576, 7)
        Me.ButtonGapSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ButtonGapSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'HeaderPicture
        '
        Me.HeaderPicture.BackColor = System.Drawing.Color.Black
        Me.HeaderPicture.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPicture.Image = CType(resources.GetObject("AppBracket.BannerRectangle"), System.Drawing.Image)
        Me.HeaderPicture.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPicture.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderPicture.Name = "OkButton"
        Me.HeaderPicture.Size = New System.Drawing.Size(596, 103)
        Me.HeaderPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.HeaderPicture.TabIndex = 44
        Me.HeaderPicture.TabStop = False
        '
        'IconCollection
        '
        Me.IconCollection.Add("Download", "Download")
        Me.IconCollection.Add("Up", CType(resources.GetObject("Up"), DevExpress.Utils.Svg.SvgImage))
        Me.IconCollection.Add("Calendar", CType(resources.GetObject("Calendar"), DevExpress.Utils.Svg.SvgImage))
        Me.IconCollection.Add("Notification", "New")
        Me.IconCollection.Add("Events", CType(resources.GetObject("Events"), DevExpress.Utils.Svg.SvgImage))
        Me.IconCollection.Add("ExportToGoogleSheets", "Export")
        Me.IconCollection.Add("Changelog", "Copy")
        Me.IconCollection.Add("OpenInNewProcess", CType(resources.GetObject("OpenInNewProcess"), DevExpress.Utils.Svg.SvgImage))
        '
        'BarManager
        '
        Me.BarManager.DockControls.Add(Me.TopDock)
        Me.BarManager.DockControls.Add(Me.BottomDock)
        Me.BarManager.DockControls.Add(Me.LeftDock)
        Me.BarManager.DockControls.Add(Me.RightDock)
        Me.BarManager.Form = Me
        '
        'TopDock
        '
        Me.TopDock.CausesValidation = False
        Me.TopDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopDock.Location = New System.Drawing.Point(0, 0)
        Me.TopDock.Manager = Me.BarManager
        Me.TopDock.Size = New System.Drawing.Size(596, 0)
        '
        'BottomDock
        '
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomDock.Location = New System.Drawing.Point(0, 616)
        Me.BottomDock.Manager = Me.BarManager
        Me.BottomDock.Size = New System.Drawing.Size(596, 0)
        '
        'LeftDock
        '
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.BarManager
        Me.LeftDock.Size = New System.Drawing.Size(0, 616)
        '
        'RightDock
        '
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightDock.Location = New System.Drawing.Point(596, 0)
        Me.RightDock.Manager = Me.BarManager
        Me.RightDock.Size = New System.Drawing.Size(0, 616)
        '
        'AboutForm
        '
        Me.AcceptButton = Me.OkButton
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 616)
        Me.ControlBox = False
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.HeaderPicture)
        Me.Controls.Add(Me.LeftDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.TopDock)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "C(ompany)"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.InfoTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoMemo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkButtonItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeGapSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonGapSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
