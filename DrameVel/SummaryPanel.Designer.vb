<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SummaryPanel
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SummaryPanel))
        Me.HostPanel = New DevExpress.XtraEditors.PanelControl()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.LowerValueLabel = New System.Windows.Forms.Label()
        Me.LeftLowerLabel = New System.Windows.Forms.Label()
        Me.ThirdValueLabel = New System.Windows.Forms.Label()
        Me.FirstCaptionLabel = New System.Windows.Forms.Label()
        Me.SecondCaptionLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.LogoImage = New DevExpress.XtraEditors.SvgImageBox()
        Me.ThirdCaptionLabel = New System.Windows.Forms.Label()
        Me.RightCaptionLabel = New System.Windows.Forms.Label()
        Me.RightTopCaptionLabel = New System.Windows.Forms.Label()
        Me.MiddleValueLabel = New System.Windows.Forms.Label()
        Me.LeftValueLabel = New System.Windows.Forms.Label()
        Me.CenterValueLabel = New System.Windows.Forms.Label()
        Me.RightValueLabel = New System.Windows.Forms.Label()
        Me.RightLowerLabel = New System.Windows.Forms.Label()
        Me.RightLowerValueLabel = New System.Windows.Forms.Label()
        Me.RightTopValueLabel = New System.Windows.Forms.Label()
        Me.WideValueLabel = New System.Windows.Forms.Label()
        Me.WideTopValueLabel = New System.Windows.Forms.Label()
        Me.MidRightValueLabel = New System.Windows.Forms.Label()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TitleItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FirstCaptionItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SecondCaptionItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ThirdCaptionItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ThirdValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RightCaptionItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RightTopCaptionItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MiddleValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LeftValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CenterValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RightValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RightLowerItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RightLowerValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RightTopValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.WideValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.WideTopValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MidRightValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BottomSpaceItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LeftSpaceItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LogoItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LeftLowerItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LowerValueItem = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.HostPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HostPanel.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstCaptionItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondCaptionItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThirdCaptionItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThirdValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightCaptionItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightTopCaptionItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MiddleValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CenterValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightLowerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightLowerValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightTopValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WideValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WideTopValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MidRightValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomSpaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftSpaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftLowerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowerValueItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HostPanel
        '
        Me.HostPanel.Controls.Add(Me.LayoutControl)
        Me.HostPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HostPanel.Location = New System.Drawing.Point(0, 0)
        Me.HostPanel.Name = "HostPanel"
        Me.HostPanel.Size = New System.Drawing.Size(1047, 104)
        Me.HostPanel.TabIndex = 0
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.LowerValueLabel)
        Me.LayoutControl.Controls.Add(Me.LeftLowerLabel)
        Me.LayoutControl.Controls.Add(Me.ThirdValueLabel)
        Me.LayoutControl.Controls.Add(Me.FirstCaptionLabel)
        Me.LayoutControl.Controls.Add(Me.SecondCaptionLabel)
        Me.LayoutControl.Controls.Add(Me.TitleLabel)
        Me.LayoutControl.Controls.Add(Me.LogoImage)
        Me.LayoutControl.Controls.Add(Me.ThirdCaptionLabel)
        Me.LayoutControl.Controls.Add(Me.RightCaptionLabel)
        Me.LayoutControl.Controls.Add(Me.RightTopCaptionLabel)
        Me.LayoutControl.Controls.Add(Me.MiddleValueLabel)
        Me.LayoutControl.Controls.Add(Me.LeftValueLabel)
        Me.LayoutControl.Controls.Add(Me.CenterValueLabel)
        Me.LayoutControl.Controls.Add(Me.RightValueLabel)
        Me.LayoutControl.Controls.Add(Me.RightLowerLabel)
        Me.LayoutControl.Controls.Add(Me.RightLowerValueLabel)
        Me.LayoutControl.Controls.Add(Me.RightTopValueLabel)
        Me.LayoutControl.Controls.Add(Me.WideValueLabel)
        Me.LayoutControl.Controls.Add(Me.WideTopValueLabel)
        Me.LayoutControl.Controls.Add(Me.MidRightValueLabel)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(2, 2)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1194, 604, 650, 400)
        Me.LayoutControl.Root = Me.RootGroup
        Me.LayoutControl.Size = New System.Drawing.Size(1043, 100)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl1"
        '
        'LowerValueLabel
        '
        Me.LowerValueLabel.Location = New System.Drawing.Point(528, 72)
        Me.LowerValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.LowerValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.LowerValueLabel.Name = "LowerValueLabel"
        Me.LowerValueLabel.Size = New System.Drawing.Size(122, 16)
        Me.LowerValueLabel.TabIndex = 20
        Me.LowerValueLabel.Tag = "Label Media name"
        Me.LowerValueLabel.Text = "Label Media name"
        '
        'LeftLowerLabel
        '
        Me.LeftLowerLabel.Location = New System.Drawing.Point(459, 72)
        Me.LeftLowerLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.LeftLowerLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.LeftLowerLabel.Name = "LeftLowerLabel"
        Me.LeftLowerLabel.Size = New System.Drawing.Size(65, 16)
        Me.LeftLowerLabel.TabIndex = 19
        Me.LeftLowerLabel.Text = "Float value"
        Me.LeftLowerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThirdValueLabel
        '
        Me.ThirdValueLabel.Location = New System.Drawing.Point(102, 72)
        Me.ThirdValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.ThirdValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.ThirdValueLabel.Name = "ThirdValueLabel"
        Me.ThirdValueLabel.Size = New System.Drawing.Size(158, 16)
        Me.ThirdValueLabel.TabIndex = 18
        Me.ThirdValueLabel.Tag = "Label Local site"
        Me.ThirdValueLabel.Text = "Label Local site"
        '
        'FirstCaptionLabel
        '
        Me.FirstCaptionLabel.Location = New System.Drawing.Point(44, 30)
        Me.FirstCaptionLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.FirstCaptionLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.FirstCaptionLabel.Name = "FirstCaptionLabel"
        Me.FirstCaptionLabel.Size = New System.Drawing.Size(54, 16)
        Me.FirstCaptionLabel.TabIndex = 16
        Me.FirstCaptionLabel.Text = "Float value"
        Me.FirstCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SecondCaptionLabel
        '
        Me.SecondCaptionLabel.Location = New System.Drawing.Point(44, 51)
        Me.SecondCaptionLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.SecondCaptionLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.SecondCaptionLabel.Name = "SecondCaptionLabel"
        Me.SecondCaptionLabel.Size = New System.Drawing.Size(54, 16)
        Me.SecondCaptionLabel.TabIndex = 17
        Me.SecondCaptionLabel.Text = "Label value"
        Me.SecondCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(44, 4)
        Me.TitleLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.TitleLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(995, 16)
        Me.TitleLabel.TabIndex = 14
        Me.TitleLabel.Text = "Next Tape Details:"
        '
        'LogoImage
        '
        Me.LogoImage.Location = New System.Drawing.Point(2, 4)
        Me.LogoImage.Name = "LogoImage"
        Me.LogoImage.Size = New System.Drawing.Size(38, 43)
        Me.LogoImage.SizeMode = DevExpress.XtraEditors.SvgImageSizeMode.Squeeze
        Me.LogoImage.SvgImage = CType(resources.GetObject("ImageAppLogo.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.LogoImage.TabIndex = 13
        Me.LogoImage.TabStop = False
        '
        'ThirdCaptionLabel
        '
        Me.ThirdCaptionLabel.Location = New System.Drawing.Point(44, 72)
        Me.ThirdCaptionLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.ThirdCaptionLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.ThirdCaptionLabel.Name = "ThirdCaptionLabel"
        Me.ThirdCaptionLabel.Size = New System.Drawing.Size(54, 16)
        Me.ThirdCaptionLabel.TabIndex = 17
        Me.ThirdCaptionLabel.Text = "Float value"
        Me.ThirdCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RightCaptionLabel
        '
        Me.RightCaptionLabel.Location = New System.Drawing.Point(848, 51)
        Me.RightCaptionLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.RightCaptionLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.RightCaptionLabel.Name = "RightCaptionLabel"
        Me.RightCaptionLabel.Size = New System.Drawing.Size(61, 16)
        Me.RightCaptionLabel.TabIndex = 17
        Me.RightCaptionLabel.Text = "Float value"
        Me.RightCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RightTopCaptionLabel
        '
        Me.RightTopCaptionLabel.Location = New System.Drawing.Point(848, 30)
        Me.RightTopCaptionLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.RightTopCaptionLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.RightTopCaptionLabel.Name = "RightTopCaptionLabel"
        Me.RightTopCaptionLabel.Size = New System.Drawing.Size(61, 16)
        Me.RightTopCaptionLabel.TabIndex = 17
        Me.RightTopCaptionLabel.Text = "Float value"
        Me.RightTopCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MiddleValueLabel
        '
        Me.MiddleValueLabel.Location = New System.Drawing.Point(723, 72)
        Me.MiddleValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.MiddleValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.MiddleValueLabel.Name = "MiddleValueLabel"
        Me.MiddleValueLabel.Size = New System.Drawing.Size(121, 16)
        Me.MiddleValueLabel.TabIndex = 18
        Me.MiddleValueLabel.Tag = "Label Backup size"
        Me.MiddleValueLabel.Text = "Label Backup size"
        '
        'LeftValueLabel
        '
        Me.LeftValueLabel.Location = New System.Drawing.Point(264, 72)
        Me.LeftValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.LeftValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.LeftValueLabel.Name = "LeftValueLabel"
        Me.LeftValueLabel.Size = New System.Drawing.Size(65, 16)
        Me.LeftValueLabel.TabIndex = 17
        Me.LeftValueLabel.Text = "Float value"
        Me.LeftValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CenterValueLabel
        '
        Me.CenterValueLabel.Location = New System.Drawing.Point(333, 72)
        Me.CenterValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.CenterValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.CenterValueLabel.Name = "CenterValueLabel"
        Me.CenterValueLabel.Size = New System.Drawing.Size(122, 16)
        Me.CenterValueLabel.TabIndex = 18
        Me.CenterValueLabel.Tag = "Label Number of files skipped"
        Me.CenterValueLabel.Text = "Label Number of files skipped"
        '
        'RightValueLabel
        '
        Me.RightValueLabel.Location = New System.Drawing.Point(913, 51)
        Me.RightValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.RightValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.RightValueLabel.Name = "RightValueLabel"
        Me.RightValueLabel.Size = New System.Drawing.Size(126, 16)
        Me.RightValueLabel.TabIndex = 18
        Me.RightValueLabel.Text = "Label Number of files"
        '
        'RightLowerLabel
        '
        Me.RightLowerLabel.Location = New System.Drawing.Point(848, 72)
        Me.RightLowerLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.RightLowerLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.RightLowerLabel.Name = "RightLowerLabel"
        Me.RightLowerLabel.Size = New System.Drawing.Size(61, 16)
        Me.RightLowerLabel.TabIndex = 17
        Me.RightLowerLabel.Text = "Float value"
        Me.RightLowerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RightLowerValueLabel
        '
        Me.RightLowerValueLabel.Location = New System.Drawing.Point(913, 72)
        Me.RightLowerValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.RightLowerValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.RightLowerValueLabel.Name = "RightLowerValueLabel"
        Me.RightLowerValueLabel.Size = New System.Drawing.Size(126, 16)
        Me.RightLowerValueLabel.TabIndex = 18
        Me.RightLowerValueLabel.Text = "00:00:00 left"
        '
        'RightTopValueLabel
        '
        Me.RightTopValueLabel.Location = New System.Drawing.Point(913, 30)
        Me.RightTopValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.RightTopValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.RightTopValueLabel.Name = "RightTopValueLabel"
        Me.RightTopValueLabel.Size = New System.Drawing.Size(126, 16)
        Me.RightTopValueLabel.TabIndex = 18
        Me.RightTopValueLabel.Text = "00:00:00"
        '
        'WideValueLabel
        '
        Me.WideValueLabel.Location = New System.Drawing.Point(102, 51)
        Me.WideValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.WideValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.WideValueLabel.Name = "WideValueLabel"
        Me.WideValueLabel.Size = New System.Drawing.Size(742, 16)
        Me.WideValueLabel.TabIndex = 18
        Me.WideValueLabel.Text = "Time left 10m24s"
        '
        'WideTopValueLabel
        '
        Me.WideTopValueLabel.Location = New System.Drawing.Point(102, 30)
        Me.WideTopValueLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.WideTopValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.WideTopValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.WideTopValueLabel.Name = "WideTopValueLabel"
        Me.WideTopValueLabel.Size = New System.Drawing.Size(742, 16)
        Me.WideTopValueLabel.TabIndex = 18
        Me.WideTopValueLabel.Text = "__s"
        '
        'MidRightValueLabel
        '
        Me.MidRightValueLabel.Location = New System.Drawing.Point(654, 72)
        Me.MidRightValueLabel.MaximumSize = New System.Drawing.Size(0, 16)
        Me.MidRightValueLabel.MinimumSize = New System.Drawing.Size(0, 16)
        Me.MidRightValueLabel.Name = "MidRightValueLabel"
        Me.MidRightValueLabel.Size = New System.Drawing.Size(65, 16)
        Me.MidRightValueLabel.TabIndex = 17
        Me.MidRightValueLabel.Text = "Float value"
        Me.MidRightValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TitleItem, Me.FirstCaptionItem, Me.SecondCaptionItem, Me.ThirdCaptionItem, Me.ThirdValueItem, Me.RightCaptionItem, Me.RightTopCaptionItem, Me.MiddleValueItem, Me.LeftValueItem, Me.CenterValueItem, Me.RightValueItem, Me.RightLowerItem, Me.RightLowerValueItem, Me.RightTopValueItem, Me.WideValueItem, Me.WideTopValueItem, Me.MidRightValueItem, Me.BottomSpaceItem, Me.LeftSpaceItem, Me.LogoItem, Me.LeftLowerItem, Me.LowerValueItem})
        Me.RootGroup.Name = "RootGroup"
        Me.RootGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.RootGroup.Size = New System.Drawing.Size(1043, 100)
        Me.RootGroup.TextVisible = False
        '
        'TitleItem
        '
        Me.TitleItem.Control = Me.TitleLabel
        Me.TitleItem.Location = New System.Drawing.Point(42, 0)
        Me.TitleItem.MaxSize = New System.Drawing.Size(0, 26)
        Me.TitleItem.MinSize = New System.Drawing.Size(26, 26)
        Me.TitleItem.Name = "TitleItem"
        Me.TitleItem.Size = New System.Drawing.Size(999, 26)
        Me.TitleItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TitleItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TitleItem.TextVisible = False
        '
        'FirstCaptionItem
        '
        Me.FirstCaptionItem.Control = Me.FirstCaptionLabel
        Me.FirstCaptionItem.Location = New System.Drawing.Point(42, 26)
        Me.FirstCaptionItem.MaxSize = New System.Drawing.Size(58, 21)
        Me.FirstCaptionItem.MinSize = New System.Drawing.Size(58, 21)
        Me.FirstCaptionItem.Name = "FirstCaptionItem"
        Me.FirstCaptionItem.Size = New System.Drawing.Size(58, 21)
        Me.FirstCaptionItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.FirstCaptionItem.TextSize = New System.Drawing.Size(0, 0)
        Me.FirstCaptionItem.TextVisible = False
        '
        'SecondCaptionItem
        '
        Me.SecondCaptionItem.Control = Me.SecondCaptionLabel
        Me.SecondCaptionItem.Location = New System.Drawing.Point(42, 47)
        Me.SecondCaptionItem.MaxSize = New System.Drawing.Size(58, 21)
        Me.SecondCaptionItem.MinSize = New System.Drawing.Size(58, 21)
        Me.SecondCaptionItem.Name = "SecondCaptionItem"
        Me.SecondCaptionItem.Size = New System.Drawing.Size(58, 21)
        Me.SecondCaptionItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SecondCaptionItem.TextSize = New System.Drawing.Size(0, 0)
        Me.SecondCaptionItem.TextVisible = False
        '
        'ThirdCaptionItem
        '
        Me.ThirdCaptionItem.Control = Me.ThirdCaptionLabel
        Me.ThirdCaptionItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.ThirdCaptionItem.CustomizationFormText = "ThirdCaptionItem"
        Me.ThirdCaptionItem.Location = New System.Drawing.Point(42, 68)
        Me.ThirdCaptionItem.MaxSize = New System.Drawing.Size(58, 20)
        Me.ThirdCaptionItem.MinSize = New System.Drawing.Size(58, 20)
        Me.ThirdCaptionItem.Name = "ThirdCaptionItem"
        Me.ThirdCaptionItem.Size = New System.Drawing.Size(58, 21)
        Me.ThirdCaptionItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ThirdCaptionItem.TextSize = New System.Drawing.Size(0, 0)
        Me.ThirdCaptionItem.TextVisible = False
        '
        'ThirdValueItem
        '
        Me.ThirdValueItem.Control = Me.ThirdValueLabel
        Me.ThirdValueItem.Location = New System.Drawing.Point(100, 68)
        Me.ThirdValueItem.Name = "ThirdValueItem"
        Me.ThirdValueItem.Size = New System.Drawing.Size(162, 21)
        Me.ThirdValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.ThirdValueItem.TextVisible = False
        '
        'RightCaptionItem
        '
        Me.RightCaptionItem.Control = Me.RightCaptionLabel
        Me.RightCaptionItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RightCaptionItem.CustomizationFormText = "ValueTransferDevice"
        Me.RightCaptionItem.Location = New System.Drawing.Point(846, 47)
        Me.RightCaptionItem.MaxSize = New System.Drawing.Size(65, 21)
        Me.RightCaptionItem.MinSize = New System.Drawing.Size(65, 21)
        Me.RightCaptionItem.Name = "RightCaptionItem"
        Me.RightCaptionItem.Size = New System.Drawing.Size(65, 21)
        Me.RightCaptionItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightCaptionItem.Text = "ThirdCaptionItem"
        Me.RightCaptionItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RightCaptionItem.TextVisible = False
        '
        'RightTopCaptionItem
        '
        Me.RightTopCaptionItem.Control = Me.RightTopCaptionLabel
        Me.RightTopCaptionItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RightTopCaptionItem.CustomizationFormText = "RightTopCaptionItem"
        Me.RightTopCaptionItem.Location = New System.Drawing.Point(846, 26)
        Me.RightTopCaptionItem.MaxSize = New System.Drawing.Size(65, 21)
        Me.RightTopCaptionItem.MinSize = New System.Drawing.Size(65, 21)
        Me.RightTopCaptionItem.Name = "RightTopCaptionItem"
        Me.RightTopCaptionItem.Size = New System.Drawing.Size(65, 21)
        Me.RightTopCaptionItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightTopCaptionItem.Text = "ThirdCaptionItem"
        Me.RightTopCaptionItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RightTopCaptionItem.TextVisible = False
        '
        'MiddleValueItem
        '
        Me.MiddleValueItem.Control = Me.MiddleValueLabel
        Me.MiddleValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.MiddleValueItem.CustomizationFormText = "ThirdValueItem"
        Me.MiddleValueItem.Location = New System.Drawing.Point(721, 68)
        Me.MiddleValueItem.Name = "MiddleValueItem"
        Me.MiddleValueItem.Size = New System.Drawing.Size(125, 21)
        Me.MiddleValueItem.Text = "ThirdValueItem"
        Me.MiddleValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.MiddleValueItem.TextVisible = False
        '
        'LeftValueItem
        '
        Me.LeftValueItem.Control = Me.LeftValueLabel
        Me.LeftValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LeftValueItem.CustomizationFormText = "ValueTransferDevice"
        Me.LeftValueItem.Location = New System.Drawing.Point(262, 68)
        Me.LeftValueItem.MaxSize = New System.Drawing.Size(69, 21)
        Me.LeftValueItem.MinSize = New System.Drawing.Size(69, 21)
        Me.LeftValueItem.Name = "LeftValueItem"
        Me.LeftValueItem.Size = New System.Drawing.Size(69, 21)
        Me.LeftValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LeftValueItem.Text = "ThirdCaptionItem"
        Me.LeftValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.LeftValueItem.TextVisible = False
        '
        'CenterValueItem
        '
        Me.CenterValueItem.Control = Me.CenterValueLabel
        Me.CenterValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.CenterValueItem.CustomizationFormText = "ThirdValueItem"
        Me.CenterValueItem.Location = New System.Drawing.Point(331, 68)
        Me.CenterValueItem.Name = "CenterValueItem"
        Me.CenterValueItem.Size = New System.Drawing.Size(126, 21)
        Me.CenterValueItem.Text = "ThirdValueItem"
        Me.CenterValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CenterValueItem.TextVisible = False
        '
        'RightValueItem
        '
        Me.RightValueItem.Control = Me.RightValueLabel
        Me.RightValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RightValueItem.CustomizationFormText = "ThirdValueItem"
        Me.RightValueItem.Location = New System.Drawing.Point(911, 47)
        Me.RightValueItem.MaxSize = New System.Drawing.Size(130, 21)
        Me.RightValueItem.MinSize = New System.Drawing.Size(130, 21)
        Me.RightValueItem.Name = "RightValueItem"
        Me.RightValueItem.Size = New System.Drawing.Size(130, 21)
        Me.RightValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightValueItem.Text = "ThirdValueItem"
        Me.RightValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RightValueItem.TextVisible = False
        '
        'RightLowerItem
        '
        Me.RightLowerItem.Control = Me.RightLowerLabel
        Me.RightLowerItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RightLowerItem.CustomizationFormText = "RightLowerItem"
        Me.RightLowerItem.Location = New System.Drawing.Point(846, 68)
        Me.RightLowerItem.MaxSize = New System.Drawing.Size(65, 21)
        Me.RightLowerItem.MinSize = New System.Drawing.Size(65, 21)
        Me.RightLowerItem.Name = "RightLowerItem"
        Me.RightLowerItem.Size = New System.Drawing.Size(65, 21)
        Me.RightLowerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightLowerItem.Text = "ThirdCaptionItem"
        Me.RightLowerItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RightLowerItem.TextVisible = False
        '
        'RightLowerValueItem
        '
        Me.RightLowerValueItem.Control = Me.RightLowerValueLabel
        Me.RightLowerValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RightLowerValueItem.CustomizationFormText = "ThirdValueItem"
        Me.RightLowerValueItem.Location = New System.Drawing.Point(911, 68)
        Me.RightLowerValueItem.MaxSize = New System.Drawing.Size(130, 21)
        Me.RightLowerValueItem.MinSize = New System.Drawing.Size(130, 21)
        Me.RightLowerValueItem.Name = "RightLowerValueItem"
        Me.RightLowerValueItem.Size = New System.Drawing.Size(130, 21)
        Me.RightLowerValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightLowerValueItem.Text = "ThirdValueItem"
        Me.RightLowerValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RightLowerValueItem.TextVisible = False
        '
        'RightTopValueItem
        '
        Me.RightTopValueItem.Control = Me.RightTopValueLabel
        Me.RightTopValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.RightTopValueItem.CustomizationFormText = "ThirdValueItem"
        Me.RightTopValueItem.Location = New System.Drawing.Point(911, 26)
        Me.RightTopValueItem.MaxSize = New System.Drawing.Size(130, 21)
        Me.RightTopValueItem.MinSize = New System.Drawing.Size(130, 21)
        Me.RightTopValueItem.Name = "RightTopValueItem"
        Me.RightTopValueItem.Size = New System.Drawing.Size(130, 21)
        Me.RightTopValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightTopValueItem.Text = "ThirdValueItem"
        Me.RightTopValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.RightTopValueItem.TextVisible = False
        '
        'WideValueItem
        '
        Me.WideValueItem.Control = Me.WideValueLabel
        Me.WideValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.WideValueItem.CustomizationFormText = "ThirdValueItem"
        Me.WideValueItem.Location = New System.Drawing.Point(100, 47)
        Me.WideValueItem.MaxSize = New System.Drawing.Size(0, 21)
        Me.WideValueItem.MinSize = New System.Drawing.Size(24, 21)
        Me.WideValueItem.Name = "WideValueItem"
        Me.WideValueItem.Size = New System.Drawing.Size(746, 21)
        Me.WideValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.WideValueItem.Text = "ThirdValueItem"
        Me.WideValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.WideValueItem.TextVisible = False
        '
        'WideTopValueItem
        '
        Me.WideTopValueItem.Control = Me.WideTopValueLabel
        Me.WideTopValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.WideTopValueItem.CustomizationFormText = "ThirdValueItem"
        Me.WideTopValueItem.Location = New System.Drawing.Point(100, 26)
        Me.WideTopValueItem.MaxSize = New System.Drawing.Size(0, 21)
        Me.WideTopValueItem.MinSize = New System.Drawing.Size(24, 21)
        Me.WideTopValueItem.Name = "WideTopValueItem"
        Me.WideTopValueItem.Size = New System.Drawing.Size(746, 21)
        Me.WideTopValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.WideTopValueItem.Text = "ThirdValueItem"
        Me.WideTopValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.WideTopValueItem.TextVisible = False
        '
        'MidRightValueItem
        '
        Me.MidRightValueItem.Control = Me.MidRightValueLabel
        Me.MidRightValueItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.MidRightValueItem.CustomizationFormText = "ValueTransferDevice"
        Me.MidRightValueItem.Location = New System.Drawing.Point(652, 68)
        Me.MidRightValueItem.MaxSize = New System.Drawing.Size(69, 21)
        Me.MidRightValueItem.MinSize = New System.Drawing.Size(69, 21)
        Me.MidRightValueItem.Name = "MidRightValueItem"
        Me.MidRightValueItem.Size = New System.Drawing.Size(69, 21)
        Me.MidRightValueItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.MidRightValueItem.Text = "ThirdCaptionItem"
        Me.MidRightValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.MidRightValueItem.TextVisible = False
        '
        'BottomSpaceItem
        '
        Me.BottomSpaceItem.AllowHotTrack = False
        Me.BottomSpaceItem.Location = New System.Drawing.Point(42, 89)
        Me.BottomSpaceItem.MaxSize = New System.Drawing.Size(0, 6)
        Me.BottomSpaceItem.MinSize = New System.Drawing.Size(104, 6)
        Me.BottomSpaceItem.Name = "BottomSpaceItem"
        Me.BottomSpaceItem.Size = New System.Drawing.Size(999, 7)
        Me.BottomSpaceItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.BottomSpaceItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'LeftSpaceItem
        '
        Me.LeftSpaceItem.AllowHotTrack = False
        Me.LeftSpaceItem.Location = New System.Drawing.Point(0, 47)
        Me.LeftSpaceItem.MaxSize = New System.Drawing.Size(42, 49)
        Me.LeftSpaceItem.MinSize = New System.Drawing.Size(42, 49)
        Me.LeftSpaceItem.Name = "LeftSpaceItem"
        Me.LeftSpaceItem.Size = New System.Drawing.Size(42, 49)
        Me.LeftSpaceItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LeftSpaceItem.TextSize = New System.Drawing.Size(0, 0)
        '
        'LogoItem
        '
        Me.LogoItem.Control = Me.LogoImage
        Me.LogoItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LogoItem.CustomizationFormText = "ItemApplicationLogo"
        Me.LogoItem.Location = New System.Drawing.Point(0, 0)
        Me.LogoItem.MaxSize = New System.Drawing.Size(42, 47)
        Me.LogoItem.MinSize = New System.Drawing.Size(42, 47)
        Me.LogoItem.Name = "LogoItem"
        Me.LogoItem.Size = New System.Drawing.Size(42, 47)
        Me.LogoItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LogoItem.Text = "ItemApplicationLogo"
        Me.LogoItem.TextSize = New System.Drawing.Size(0, 0)
        Me.LogoItem.TextVisible = False
        '
        'LeftLowerItem
        '
        Me.LeftLowerItem.Control = Me.LeftLowerLabel
        Me.LeftLowerItem.Location = New System.Drawing.Point(457, 68)
        Me.LeftLowerItem.MaxSize = New System.Drawing.Size(69, 21)
        Me.LeftLowerItem.MinSize = New System.Drawing.Size(69, 21)
        Me.LeftLowerItem.Name = "LeftLowerItem"
        Me.LeftLowerItem.Size = New System.Drawing.Size(69, 21)
        Me.LeftLowerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LeftLowerItem.TextSize = New System.Drawing.Size(0, 0)
        Me.LeftLowerItem.TextVisible = False
        '
        'LowerValueItem
        '
        Me.LowerValueItem.Control = Me.LowerValueLabel
        Me.LowerValueItem.Location = New System.Drawing.Point(526, 68)
        Me.LowerValueItem.Name = "LowerValueItem"
        Me.LowerValueItem.Size = New System.Drawing.Size(126, 21)
        Me.LowerValueItem.TextSize = New System.Drawing.Size(0, 0)
        Me.LowerValueItem.TextVisible = False
        '
        'SummaryPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HostPanel)
        Me.Name = "SummaryPanel"
        Me.Size = New System.Drawing.Size(1047, 104)
        CType(Me.HostPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HostPanel.ResumeLayout(False)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstCaptionItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondCaptionItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThirdCaptionItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThirdValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightCaptionItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightTopCaptionItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MiddleValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CenterValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightLowerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightLowerValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightTopValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WideValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WideTopValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MidRightValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomSpaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftSpaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftLowerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowerValueItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HostPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LogoImage As DevExpress.XtraEditors.SvgImageBox
    Friend WithEvents LogoItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TitleItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FirstCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FirstCaptionItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SecondCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondCaptionItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ThirdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdCaptionItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ThirdValueLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RightCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents RightTopCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents RightCaptionItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RightTopCaptionItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MiddleValueLabel As System.Windows.Forms.Label
    Friend WithEvents LeftValueLabel As System.Windows.Forms.Label
    Friend WithEvents CenterValueLabel As System.Windows.Forms.Label
    Friend WithEvents RightValueLabel As System.Windows.Forms.Label
    Friend WithEvents RightLowerLabel As System.Windows.Forms.Label
    Friend WithEvents RightLowerValueLabel As System.Windows.Forms.Label
    Friend WithEvents RightTopValueLabel As System.Windows.Forms.Label
    Friend WithEvents WideValueLabel As System.Windows.Forms.Label
    Friend WithEvents WideTopValueLabel As System.Windows.Forms.Label
    Friend WithEvents MidRightValueLabel As System.Windows.Forms.Label
    Friend WithEvents MiddleValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LeftValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CenterValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RightValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RightLowerItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RightLowerValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RightTopValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents WideValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents WideTopValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MidRightValueItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BottomSpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LeftSpaceItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LowerValueLabel As System.Windows.Forms.Label
    Friend WithEvents LeftLowerLabel As System.Windows.Forms.Label
    Friend WithEvents LeftLowerItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LowerValueItem As DevExpress.XtraLayout.LayoutControlItem

End Class
