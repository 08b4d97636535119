Partial Friend NotInheritable Class DeviceSetupForm
    Inherits DevExpress.XtraEditors.XtraForm

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeviceSetupForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        SetBarManager(New DevExpress.XtraBars.BarManager(_components))
        SetToolBar(New DevExpress.XtraBars.Bar())
        SetOpenButton(New DevExpress.XtraBars.BarButtonItem())
        SetSaveButton(New DevExpress.XtraBars.BarButtonItem())
        SetPrintButton(New DevExpress.XtraBars.BarButtonItem())
        SetUndoButton(New DevExpress.XtraBars.BarButtonItem())
        SetRedoButton(New DevExpress.XtraBars.BarButtonItem())
        SetOption32Item(New DevExpress.XtraBars.BarButtonItem())
        SetOption128Item(New DevExpress.XtraBars.BarButtonItem())
        SetOption256Item(New DevExpress.XtraBars.BarButtonItem())
        SetHelpButton(New DevExpress.XtraBars.BarButtonItem())
        SetCopyButton(New DevExpress.XtraBars.BarButtonItem())
        SetPasteButton(New DevExpress.XtraBars.BarButtonItem())
        SetFilterToggleItem(New DevExpress.XtraBars.BarToggleSwitchItem())
        SetCollapseAllItem(New DevExpress.XtraBars.BarButtonItem())
        SetExpandAllItem(New DevExpress.XtraBars.BarButtonItem())
        SetCutButton(New DevExpress.XtraBars.BarButtonItem())
        SetTopDock(New DevExpress.XtraBars.BarDockControl())
        SetLeftDock(New DevExpress.XtraBars.BarDockControl())
        SetRightDock(New DevExpress.XtraBars.BarDockControl())
        SetBottomDock(New DevExpress.XtraBars.BarDockControl())
        SetNewButton(New DevExpress.XtraBars.BarButtonItem())
        SetBrowseItem(New DevExpress.XtraBars.BarButtonItem())
        SetChooseDeviceItem(New DevExpress.XtraBars.BarButtonItem())
        SetLayoutControl(New DevExpress.XtraLayout.LayoutControl())
        SetUseDefaultsCheck(New DevExpress.XtraEditors.CheckEdit())
        SetSearchPanel(New SeparatorLabel())
        SetDataSource(New SeparatorLabel())
        SetDropDownButton(New DevExpress.XtraEditors.DropDownButton())
        SetContextMenu(New DevExpress.XtraBars.PopupMenu(_components))
        SetTreeList(New DevExpress.XtraTreeList.TreeList())
        SetNameColumn(New DevExpress.XtraTreeList.Columns.TreeListColumn())
        SetValueColumn(New DevExpress.XtraTreeList.Columns.TreeListColumn())
        SetCheckEditor(New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit())
        SetCancelButton(New DevExpress.XtraEditors.SimpleButton())
        SetSaveJobButton(New DevExpress.XtraEditors.SimpleButton())
        SetSearchEditor(New DevExpress.XtraEditors.TextEdit())
        SetPathEditor(New DevExpress.XtraEditors.ButtonEdit())
        SetPrimaryTextEdit(New DevExpress.XtraEditors.TextEdit())
        SetSecondaryTextEdit(New DevExpress.XtraEditors.TextEdit())
        SetThirdTextEdit(New DevExpress.XtraEditors.TextEdit())
        SetRootGroup(New DevExpress.XtraLayout.LayoutControlGroup())
        SetSpacerItem(New DevExpress.XtraLayout.EmptySpaceItem())
        SetSearchItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetFilterItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetCheckItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetBrowseEditItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetPathItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetOptionItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetStatusItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetLeftSpacer(New DevExpress.XtraLayout.EmptySpaceItem())
        SetProgressItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetBottomSpacer(New DevExpress.XtraLayout.EmptySpaceItem())
        SetTopSpacerItem(New DevExpress.XtraLayout.EmptySpaceItem())
        SetPrimaryEditItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetMiddleSpacerItem(New DevExpress.XtraLayout.EmptySpaceItem())
        SetThirdEditItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetSecondaryEditItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetBottomSpacerItem(New DevExpress.XtraLayout.EmptySpaceItem())
        SetFillerSpacerItem(New DevExpress.XtraLayout.EmptySpaceItem())
        SetCheckEditItem(New DevExpress.XtraLayout.LayoutControlItem())
        SetIconCollection(New DevExpress.Utils.ImageCollection(_components))
        SetErrorProvider(New System.Windows.Forms.ErrorProvider(_components))
        CType(GetBarManager(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetLayoutControl(), System.ComponentModel.ISupportInitialize).BeginInit()
        GetLayoutControl().SuspendLayout()
        CType(GetUseDefaultsCheck().Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetContextMenu(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetTreeList(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetCheckEditor(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetSearchEditor().Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPathEditor().Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPrimaryTextEdit().Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetSecondaryTextEdit().Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetThirdTextEdit().Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetRootGroup(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetSpacerItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetSearchItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetFilterItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetCheckItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetBrowseEditItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPathItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetOptionItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetStatusItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetLeftSpacer(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetProgressItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetBottomSpacer(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetTopSpacerItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetPrimaryEditItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetMiddleSpacerItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetThirdEditItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetSecondaryEditItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetBottomSpacerItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetFillerSpacerItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetCheckEditItem(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetIconCollection(), System.ComponentModel.ISupportInitialize).BeginInit()
        CType(GetErrorProvider(), System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' BarManager
        ' 
        GetBarManager().Bars.AddRange(New DevExpress.XtraBars.Bar() {GetToolBar()})
        GetBarManager().DockControls.Add(GetTopDock())
        GetBarManager().DockControls.Add(GetLeftDock())
        GetBarManager().DockControls.Add(GetRightDock())
        GetBarManager().DockControls.Add(GetBottomDock())
        GetBarManager().Form = Me
        GetBarManager().Items.AddRange(New DevExpress.XtraBars.BarItem() {GetNewButton(), GetSaveButton(), GetOpenButton(), GetPrintButton(), GetUndoButton(), GetRedoButton(), GetHelpButton(), GetCutButton(), GetCopyButton(), GetPasteButton(), GetBrowseItem(), GetChooseDeviceItem(), GetOption32Item(), GetOption128Item(), GetOption256Item(), GetFilterToggleItem(), GetCollapseAllItem(), GetExpandAllItem()})
        GetBarManager().MaxItemId = 18
        ' 
        ' ToolBar
        ' 
        GetToolBar().BarItemHorzIndent = 6
        GetToolBar().BarName = "Tools"
        GetToolBar().DockCol = 0
        GetToolBar().DockRow = 0
        GetToolBar().DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        GetToolBar().LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, GetOpenButton(), DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, GetSaveButton(), DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(GetPrintButton()), New DevExpress.XtraBars.LinkPersistInfo(GetUndoButton()), New DevExpress.XtraBars.LinkPersistInfo(GetRedoButton()), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, GetOption32Item(), "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, GetOption128Item(), DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, GetOption256Item(), DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, GetHelpButton(), DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(GetCopyButton(), True), New DevExpress.XtraBars.LinkPersistInfo(GetPasteButton()), New DevExpress.XtraBars.LinkPersistInfo(GetFilterToggleItem()), New DevExpress.XtraBars.LinkPersistInfo(GetCollapseAllItem(), True), New DevExpress.XtraBars.LinkPersistInfo(GetExpandAllItem()), New DevExpress.XtraBars.LinkPersistInfo(GetCutButton(), True)})
        GetToolBar().OptionsBar.UseWholeRow = True
        GetToolBar().Text = "Tools"
        ' 
        ' OpenButton
        ' 
        GetOpenButton().Caption = "Copier"
        GetOpenButton().Id = 2
        GetOpenButton().ImageOptions.SvgImage = CType(resources.GetObject("Button1.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetOpenButton().ImageOptions.SvgImageSize = New Size(16, 16)
        GetOpenButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys))
        GetOpenButton().Name = "_btnFileCopy"
        ToolTipItem1.Text = "Copier ce Fichier"
        SuperToolTip1.Items.Add(ToolTipItem1)
        GetOpenButton().SuperTip = SuperToolTip1
        ' 
        ' SaveButton
        ' 
        GetSaveButton().Caption = "Ouvrir"
        GetSaveButton().Id = 1
        GetSaveButton().ImageOptions.SvgImage = CType(resources.GetObject("Button2.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetSaveButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        GetSaveButton().Name = "_btnProcessFile"
        ToolTipItem2.Text = "Ouvrir ce Fichier"
        SuperToolTip2.Items.Add(ToolTipItem2)
        GetSaveButton().SuperTip = SuperToolTip2
        ' 
        ' PrintButton
        ' 
        GetPrintButton().Caption = "Heritage"
        GetPrintButton().Id = 3
        GetPrintButton().ImageOptions.SvgImage = CType(resources.GetObject("Button3.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetPrintButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys))
        GetPrintButton().Name = "btnHeritage"
        ToolTipItem3.Text = "Hériter Cette Requête"
        SuperToolTip3.Items.Add(ToolTipItem3)
        GetPrintButton().SuperTip = SuperToolTip3
        ' 
        ' UndoButton
        ' 
        GetUndoButton().Caption = "Nouveau"
        GetUndoButton().Id = 4
        GetUndoButton().ImageOptions.SvgImage = CType(resources.GetObject("newToolBar.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetUndoButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys))
        GetUndoButton().Name = "_btnFileNew"
        ToolTipItem4.Text = "Créer Nouveau Fichier"
        SuperToolTip4.Items.Add(ToolTipItem4)
        GetUndoButton().SuperTip = SuperToolTip4
        ' 
        ' RedoButton
        ' 
        GetRedoButton().Caption = "Modifier"
        GetRedoButton().Id = 5
        GetRedoButton().ImageOptions.SvgImage = CType(resources.GetObject("modifToolBar.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetRedoButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        GetRedoButton().Name = "btnModif"
        ToolTipItem5.Text = "Modifier Cette Requête"
        SuperToolTip5.Items.Add(ToolTipItem5)
        GetRedoButton().SuperTip = SuperToolTip5
        ' 
        ' Option32Item
        ' 
        GetOption32Item().Caption = "Supprimer"
        GetOption32Item().Id = 12
        GetOption32Item().ImageOptions.SvgImage = CType(resources.GetObject("deleteToolBar.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetOption32Item().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys))
        GetOption32Item().Name = "_btnFileDelete"
        ToolTipItem6.Text = "Supprimer ce Fichier"
        SuperToolTip6.Items.Add(ToolTipItem6)
        GetOption32Item().SuperTip = SuperToolTip6
        ' 
        ' Option128Item
        ' 
        GetOption128Item().Caption = "Imprimer"
        GetOption128Item().Id = 13
        GetOption128Item().ImageOptions.SvgImage = CType(resources.GetObject("printToolBar.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetOption128Item().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys))
        GetOption128Item().Name = "_btnFilePrint"
        ToolTipItem7.Text = "Imprimer ce Fichier"
        SuperToolTip7.Items.Add(ToolTipItem7)
        GetOption128Item().SuperTip = SuperToolTip7
        ' 
        ' Option256Item
        ' 
        GetOption256Item().Caption = "Juridique"
        GetOption256Item().Id = 14
        GetOption256Item().ImageOptions.SvgImage = CType(resources.GetObject("juridique.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetOption256Item().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        GetOption256Item().Name = "btnJuridique"
        ToolTipItem8.Text = "Affichage Juridique"
        SuperToolTip8.Items.Add(ToolTipItem8)
        GetOption256Item().SuperTip = SuperToolTip8
        ' 
        ' HelpButton
        ' 
        GetHelpButton().Caption = "Recaluler"
        GetHelpButton().Id = 6
        GetHelpButton().ImageOptions.SvgImage = CType(resources.GetObject("BarControl.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetHelpButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys))
        GetHelpButton().Name = "btnControl"
        ToolTipItem9.Text = "Calculer Le Résulat"
        SuperToolTip9.Items.Add(ToolTipItem9)
        GetHelpButton().SuperTip = SuperToolTip9
        ' 
        ' CopyButton
        ' 
        GetCopyButton().Caption = "Comparer"
        GetCopyButton().Id = 8
        GetCopyButton().ImageOptions.SvgImage = CType(resources.GetObject("helpToolBar.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetCopyButton().ImageOptions.SvgImageSize = New Size(16, 16)
        GetCopyButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        GetCopyButton().Name = "helpToolBar"
        ToolTipItem10.Text = "Comparer tous"
        SuperToolTip10.Items.Add(ToolTipItem10)
        GetCopyButton().SuperTip = SuperToolTip10
        ' 
        ' PasteButton
        ' 
        GetPasteButton().Caption = StringResources2.GetString(-1982312334)
        GetPasteButton().Id = 9
        GetPasteButton().ImageOptions.SvgImage = CType(resources.GetObject(StringResources2.GetString(-1982312350)), DevExpress.Utils.Svg.SvgImage)
        GetPasteButton().ImageOptions.SvgImageSize = New Size(16, 16)
        GetPasteButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys))
        GetPasteButton().Name = StringResources2.GetString(-1982312012)
        ToolTipItem11.Text = StringResources2.GetString(-1982311984)
        SuperToolTip11.Items.Add(ToolTipItem11)
        GetPasteButton().SuperTip = SuperToolTip11
        ' 
        ' FilterToggleItem
        ' 
        GetFilterToggleItem().Caption = "Importer"
        GetFilterToggleItem().Id = 15
        GetFilterToggleItem().Name = "_btnImpNext"
        ' 
        ' CollapseAllItem
        ' 
        GetCollapseAllItem().Caption = "Exporter..."
        GetCollapseAllItem().Id = 16
        GetCollapseAllItem().ImageOptions.SvgImage = CType(resources.GetObject("_btnExpNext.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetCollapseAllItem().Name = "_btnExpNext"
        ToolTipItem12.Text = "dfsdf"
        SuperToolTip12.Items.Add(ToolTipItem12)
        GetCollapseAllItem().SuperTip = SuperToolTip12
        ' 
        ' ExpandAllItem
        ' 
        GetExpandAllItem().Caption = "Recherche Avancé"
        GetExpandAllItem().Id = 17
        GetExpandAllItem().ImageOptions.SvgImage = CType(resources.GetObject("_btnSearchNext.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetExpandAllItem().Name = "_btnSearchNext"
        ToolTipItem13.Text = StringResources2.GetString(-1982308838)
        SuperToolTip13.Items.Add(ToolTipItem13)
        GetExpandAllItem().SuperTip = SuperToolTip13
        ' 
        ' CutButton
        ' 
        GetCutButton().Caption = StringResources2.GetString(-1982308851)
        GetCutButton().Id = 7
        GetCutButton().ImageOptions.SvgImage = CType(resources.GetObject(StringResources2.GetString(-1982308858)), DevExpress.Utils.Svg.SvgImage)
        GetCutButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        GetCutButton().Name = StringResources2.GetString(-1982308785)
        ToolTipItem14.Text = StringResources2.GetString(-1982308754)
        SuperToolTip14.Items.Add(ToolTipItem14)
        GetCutButton().SuperTip = SuperToolTip14
        ' 
        ' TopDock
        ' 
        GetTopDock().CausesValidation = False
        GetTopDock().Dock = System.Windows.Forms.DockStyle.Top
        GetTopDock().Location = New Point(0, 0)
        GetTopDock().Manager = GetBarManager()
        GetTopDock().Size = New Size(1059, 28)
        ' 
        ' LeftDock
        ' 
        GetLeftDock().CausesValidation = False
        GetLeftDock().Dock = System.Windows.Forms.DockStyle.Bottom
        GetLeftDock().Location = New Point(0, 664)
        GetLeftDock().Manager = GetBarManager()
        GetLeftDock().Size = New Size(1059, 0)
        ' 
        ' RightDock
        ' 
        GetRightDock().CausesValidation = False
        GetRightDock().Dock = System.Windows.Forms.DockStyle.Left
        GetRightDock().Location = New Point(0, 28)
        GetRightDock().Manager = GetBarManager()
        GetRightDock().Size = New Size(0, 636)
        ' 
        ' BottomDock
        ' 
        GetBottomDock().CausesValidation = False
        GetBottomDock().Dock = System.Windows.Forms.DockStyle.Right
        GetBottomDock().Location = New Point(1059, 28)
        GetBottomDock().Manager = GetBarManager()
        GetBottomDock().Size = New Size(0, 636)
        ' 
        ' NewButton
        ' 
        GetNewButton().Caption = "Réinitialiser"
        GetNewButton().Id = 0
        GetNewButton().ImageOptions.SvgImage = CType(resources.GetObject("Button4.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetNewButton().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys))
        GetNewButton().Name = "btnReset"
        ToolTipItem15.Text = "Réinitialiser les Champs"
        SuperToolTip15.Items.Add(ToolTipItem15)
        GetNewButton().SuperTip = SuperToolTip15
        ' 
        ' BrowseItem
        ' 
        GetBrowseItem().Caption = "Modifier"
        GetBrowseItem().Id = 10
        GetBrowseItem().ImageOptions.SvgImage = CType(resources.GetObject("BarButtonItem1.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetBrowseItem().ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys))
        GetBrowseItem().Name = "_btnFileModif"
        ' 
        ' ChooseDeviceItem
        ' 
        GetChooseDeviceItem().Caption = "Renommer"
        GetChooseDeviceItem().Id = 11
        GetChooseDeviceItem().ImageOptions.SvgImage = CType(resources.GetObject("BarButtonItem2.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        GetChooseDeviceItem().ImageOptions.SvgImageSize = New Size(16, 16)
        GetChooseDeviceItem().Name = "_btnFileRename"
        ' 
        ' LayoutControl
        ' 
        GetLayoutControl().Controls.Add(GetUseDefaultsCheck())
        GetLayoutControl().Controls.Add(GetSearchPanel())
        GetLayoutControl().Controls.Add(GetDataSource())
        GetLayoutControl().Controls.Add(GetDropDownButton())
        GetLayoutControl().Controls.Add(GetTreeList())
        GetLayoutControl().Controls.Add(GetCancelButton())
        GetLayoutControl().Controls.Add(GetSaveJobButton())
        GetLayoutControl().Controls.Add(GetSearchEditor())
        GetLayoutControl().Controls.Add(GetPathEditor())
        GetLayoutControl().Controls.Add(GetPrimaryTextEdit())
        GetLayoutControl().Controls.Add(GetSecondaryTextEdit())
        GetLayoutControl().Controls.Add(GetThirdTextEdit())
        GetLayoutControl().Dock = System.Windows.Forms.DockStyle.Fill
        GetLayoutControl().Location = New Point(0, 28)
        GetLayoutControl().Name = "_lc1"
        GetLayoutControl().OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New Rectangle(1222, 327, 650, 555)
        GetLayoutControl().Root = GetRootGroup()
        GetLayoutControl().Size = New Size(1059, 636)
        GetLayoutControl().TabIndex = 0
        GetLayoutControl().Text = "LayoutControl1"
        ' 
        ' UseDefaultsCheck
        ' 
        GetUseDefaultsCheck().Location = New Point(946, 195)
        GetUseDefaultsCheck().MenuManager = GetBarManager()
        GetUseDefaultsCheck().Name = "chkActiver"
        GetUseDefaultsCheck().Properties.Caption = "Activer"
        GetUseDefaultsCheck().Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        GetUseDefaultsCheck().Size = New Size(99, 20)
        GetUseDefaultsCheck().StyleController = GetLayoutControl()
        GetUseDefaultsCheck().TabIndex = 6
        ' 
        ' SearchPanel
        ' 
        GetSearchPanel().Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        GetSearchPanel().Location = New Point(413, 14)
        GetSearchPanel().Name = "lblLibelle"
        GetSearchPanel().Padding = New Padding(0, 0, 4, 0)
        GetSearchPanel().Size = New Size(632, 30)
        GetSearchPanel().TabIndex = 1
        GetSearchPanel().TabStop = False
        GetSearchPanel().SetForeColor(Color.FromArgb(CByte(226), CByte(54), CByte(66)))
        GetSearchPanel().Text = "Non"
        ' 
        ' DataSource
        ' 
        GetDataSource().Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        GetDataSource().Location = New Point(413, 151)
        GetDataSource().Name = "lblReference"
        GetDataSource().Size = New Size(632, 30)
        GetDataSource().TabIndex = 5
        GetDataSource().TabStop = False
        GetDataSource().SetForeColor(Color.FromArgb(CByte(226), CByte(54), CByte(66)))
        GetDataSource().Text = "Non"
        ' 
        ' DropDownButton
        ' 
        GetDropDownButton().DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        GetDropDownButton().DropDownControl = GetContextMenu()
        GetDropDownButton().Location = New Point(985, 60)
        GetDropDownButton().MenuManager = GetBarManager()
        GetDropDownButton().Name = "btnListRef"
        GetDropDownButton().Size = New Size(59, 23)
        GetDropDownButton().StyleController = GetLayoutControl()
        GetDropDownButton().TabIndex = 3
        GetDropDownButton().Text = "Liste"
        ' 
        ' ContextMenu
        ' 
        GetContextMenu().LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(GetBrowseItem()), New DevExpress.XtraBars.LinkPersistInfo(GetChooseDeviceItem(), True)})
        GetContextMenu().Manager = GetBarManager()
        GetContextMenu().Name = "PopupMenu1"
        ' 
        ' TreeList
        ' 
        GetTreeList().Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        GetTreeList().ColumnPanelRowHeight = 24
        GetTreeList().Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {GetNameColumn(), GetValueColumn()})
        GetTreeList().Cursor = System.Windows.Forms.Cursors.Default
        GetTreeList().Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GetTreeList().Location = New Point(14, 14)
        GetTreeList().MenuManager = GetBarManager()
        GetTreeList().Name = "treeMenu"
        GetTreeList().OptionsBehavior.PopulateServiceColumns = True
        GetTreeList().OptionsFilter.ExpandNodesOnFiltering = True
        GetTreeList().OptionsScrollAnnotations.ShowFocusedRow = DevExpress.Utils.DefaultBoolean.True
        GetTreeList().OptionsSelection.EnableAppearanceFocusedCell = False
        GetTreeList().OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        GetTreeList().OptionsView.ShowIndicator = False
        GetTreeList().OptionsView.ShowVertLines = False
        GetTreeList().PreviewFieldName = "Description"
        GetTreeList().RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {GetCheckEditor()})
        GetTreeList().RowHeight = 22
        GetTreeList().Size = New Size(387, 579)
        GetTreeList().TabIndex = 0
        ' 
        ' NameColumn
        ' 
        GetNameColumn().Caption = "Menu"
        GetNameColumn().FieldName = "Description"
        GetNameColumn().MinWidth = 32
        GetNameColumn().Name = "TreeListColumn1"
        GetNameColumn().OptionsColumn.AllowEdit = False
        GetNameColumn().Visible = True
        GetNameColumn().VisibleIndex = 0
        GetNameColumn().Width = 319
        ' 
        ' ValueColumn
        ' 
        GetValueColumn().Caption = "Visible"
        GetValueColumn().ColumnEdit = GetCheckEditor()
        GetValueColumn().FieldName = "Enabled"
        GetValueColumn().Name = "TreeListColumn2"
        GetValueColumn().OptionsColumn.AllowSort = False
        GetValueColumn().Visible = True
        GetValueColumn().VisibleIndex = 1
        GetValueColumn().Width = 66
        ' 
        ' CheckEditor
        ' 
        GetCheckEditor().AllowGrayed = True
        GetCheckEditor().Caption = StringResources2.GetString(-1982309022)
        GetCheckEditor().Name = "RepositoryItemCheckEdit1"
        ' 
        ' CancelButton
        ' 
        GetCancelButton().DialogResult = System.Windows.Forms.DialogResult.Cancel
        GetCancelButton().Location = New Point(957, 597)
        GetCancelButton().Margin = New Padding(0)
        GetCancelButton().MaximumSize = New Size(86, 25)
        GetCancelButton().MinimumSize = New Size(86, 25)
        GetCancelButton().Name = "btnOK"
        GetCancelButton().Size = New Size(86, 25)
        GetCancelButton().StyleController = GetLayoutControl()
        GetCancelButton().TabIndex = 11
        GetCancelButton().Text = "&Annuler"
        ' 
        ' SaveJobButton
        ' 
        GetSaveJobButton().Location = New Point(863, 597)
        GetSaveJobButton().MaximumSize = New Size(86, 25)
        GetSaveJobButton().MinimumSize = New Size(86, 25)
        GetSaveJobButton().Name = "btnCancel"
        GetSaveJobButton().Size = New Size(86, 25)
        GetSaveJobButton().StyleController = GetLayoutControl()
        GetSaveJobButton().TabIndex = 10
        GetSaveJobButton().Text = "&Enregistrer"
        ' 
        ' SearchEditor
        ' 
        GetSearchEditor().Location = New Point(532, 60)
        GetSearchEditor().MaximumSize = New Size(0, 24)
        GetSearchEditor().MenuManager = GetBarManager()
        GetSearchEditor().MinimumSize = New Size(0, 24)
        GetSearchEditor().Name = "_txtIntitule"
        GetSearchEditor().Properties.Appearance.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GetSearchEditor().Properties.Appearance.Options.UseFont = True
        GetSearchEditor().Properties.AutoHeight = False
        GetSearchEditor().Properties.ReadOnly = True
        GetSearchEditor().Properties.UseReadOnlyAppearance = False
        GetSearchEditor().Size = New Size(447, 24)
        GetSearchEditor().StyleController = GetLayoutControl()
        GetSearchEditor().TabIndex = 2
        ' 
        ' PathEditor
        ' 
        GetPathEditor().Location = New Point(532, 91)
        GetPathEditor().MenuManager = GetBarManager()
        GetPathEditor().Name = "txtFilePath"
        GetPathEditor().Properties.Appearance.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GetPathEditor().Properties.Appearance.Options.UseFont = True
        GetPathEditor().Properties.AutoHeight = False
        GetPathEditor().Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        GetPathEditor().Properties.ReadOnly = True
        GetPathEditor().Properties.UseReadOnlyAppearance = False
        GetPathEditor().Size = New Size(512, 24)
        GetPathEditor().StyleController = GetLayoutControl()
        GetPathEditor().TabIndex = 4
        ' 
        ' PrimaryTextEdit
        ' 
        GetPrimaryTextEdit().Location = New Point(532, 221)
        GetPrimaryTextEdit().MenuManager = GetBarManager()
        GetPrimaryTextEdit().Name = "txtsousTitre"
        GetPrimaryTextEdit().Properties.AutoHeight = False
        GetPrimaryTextEdit().Size = New Size(511, 24)
        GetPrimaryTextEdit().StyleController = GetLayoutControl()
        GetPrimaryTextEdit().TabIndex = 7
        ' 
        ' SecondaryTextEdit
        ' 
        GetSecondaryTextEdit().Location = New Point(532, 253)
        GetSecondaryTextEdit().Name = "txtCodeReq"
        GetSecondaryTextEdit().Properties.AutoHeight = False
        GetSecondaryTextEdit().Size = New Size(511, 24)
        GetSecondaryTextEdit().StyleController = GetLayoutControl()
        GetSecondaryTextEdit().TabIndex = 8
        ' 
        ' ThirdTextEdit
        ' 
        GetThirdTextEdit().Location = New Point(532, 285)
        GetThirdTextEdit().Name = "txtDescript"
        GetThirdTextEdit().Properties.AutoHeight = False
        GetThirdTextEdit().Size = New Size(511, 24)
        GetThirdTextEdit().StyleController = GetLayoutControl()
        GetThirdTextEdit().TabIndex = 9
        ' 
        ' RootGroup
        ' 
        GetRootGroup().EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        GetRootGroup().GroupBordersVisible = False
        GetRootGroup().Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {GetSpacerItem(), GetSearchItem(), GetFilterItem(), GetCheckItem(), GetBrowseEditItem(), GetPathItem(), GetOptionItem(), GetStatusItem(), GetLeftSpacer(), GetProgressItem(), GetBottomSpacer(), GetTopSpacerItem(), GetPrimaryEditItem(), GetMiddleSpacerItem(), GetThirdEditItem(), GetSecondaryEditItem(), GetBottomSpacerItem(), GetFillerSpacerItem(), GetCheckEditItem()})
        GetRootGroup().Name = "Root"
        GetRootGroup().Padding = New DevExpress.XtraLayout.Utils.Padding(12, 12, 12, 12)
        GetRootGroup().Size = New Size(1059, 636)
        GetRootGroup().TextVisible = False
        ' 
        ' SpacerItem
        ' 
        GetSpacerItem().Location = New Point(0, 583)
        GetSpacerItem().MaxSize = New Size(0, 29)
        GetSpacerItem().MinSize = New Size(10, 29)
        GetSpacerItem().Name = "EmptySpaceItem1"
        GetSpacerItem().Size = New Size(849, 29)
        GetSpacerItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' SearchItem
        ' 
        GetSearchItem().Control = GetCancelButton()
        GetSearchItem().Location = New Point(941, 583)
        GetSearchItem().MaxSize = New Size(94, 29)
        GetSearchItem().MinSize = New Size(94, 29)
        GetSearchItem().Name = "LC_Intitule"
        GetSearchItem().Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 2, 2)
        GetSearchItem().Size = New Size(94, 29)
        GetSearchItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetSearchItem().TextVisible = False
        ' 
        ' FilterItem
        ' 
        GetFilterItem().Control = GetSaveJobButton()
        GetFilterItem().Location = New Point(849, 583)
        GetFilterItem().MaxSize = New Size(92, 29)
        GetFilterItem().MinSize = New Size(92, 29)
        GetFilterItem().Name = "LC_AlwaysActiver"
        GetFilterItem().Padding = New DevExpress.XtraLayout.Utils.Padding(2, 4, 2, 2)
        GetFilterItem().Size = New Size(92, 29)
        GetFilterItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetFilterItem().TextVisible = False
        ' 
        ' CheckItem
        ' 
        GetCheckItem().Control = GetTreeList()
        GetCheckItem().Location = New Point(0, 0)
        GetCheckItem().MinSize = New Size(104, 24)
        GetCheckItem().Name = "LayoutControlItem4"
        GetCheckItem().Size = New Size(391, 583)
        GetCheckItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetCheckItem().TextVisible = False
        ' 
        ' BrowseEditItem
        ' 
        GetBrowseEditItem().Control = GetDataSource()
        GetBrowseEditItem().Location = New Point(399, 137)
        GetBrowseEditItem().MaxSize = New Size(0, 34)
        GetBrowseEditItem().MinSize = New Size(104, 34)
        GetBrowseEditItem().Name = "LayoutControlItem6"
        GetBrowseEditItem().Size = New Size(636, 34)
        GetBrowseEditItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetBrowseEditItem().TextVisible = False
        ' 
        ' PathItem
        ' 
        GetPathItem().ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        GetPathItem().Control = GetSearchEditor()
        GetPathItem().CustomizationFormText = "Intitulé"
        GetPathItem().Location = New Point(399, 44)
        GetPathItem().MaxSize = New Size(0, 31)
        GetPathItem().MinSize = New Size(169, 31)
        GetPathItem().Name = "LC_Intitule"
        GetPathItem().Padding = New DevExpress.XtraLayout.Utils.Padding(12, 4, 4, 4)
        GetPathItem().Size = New Size(572, 31)
        GetPathItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetPathItem().Text = "Intitulé"
        GetPathItem().TextSize = New Size(97, 13)
        ' 
        ' OptionItem
        ' 
        GetOptionItem().Control = GetDropDownButton()
        GetOptionItem().Location = New Point(971, 44)
        GetOptionItem().MaxSize = New Size(64, 31)
        GetOptionItem().MinSize = New Size(64, 31)
        GetOptionItem().Name = "btnOK"
        GetOptionItem().Padding = New DevExpress.XtraLayout.Utils.Padding(2, 3, 4, 4)
        GetOptionItem().Size = New Size(64, 31)
        GetOptionItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetOptionItem().TextVisible = False
        ' 
        ' StatusItem
        ' 
        GetStatusItem().ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        GetStatusItem().Control = GetPathEditor()
        GetStatusItem().CustomizationFormText = "Chemin Du Fichier"
        GetStatusItem().Location = New Point(399, 75)
        GetStatusItem().MaxSize = New Size(0, 32)
        GetStatusItem().MinSize = New Size(165, 32)
        GetStatusItem().Name = "_LC_descript"
        GetStatusItem().Padding = New DevExpress.XtraLayout.Utils.Padding(12, 3, 4, 4)
        GetStatusItem().Size = New Size(636, 32)
        GetStatusItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetStatusItem().Text = "Chemin du Fichier"
        GetStatusItem().TextSize = New Size(97, 13)
        ' 
        ' LeftSpacer
        ' 
        GetLeftSpacer().Location = New Point(399, 34)
        GetLeftSpacer().MaxSize = New Size(0, 10)
        GetLeftSpacer().MinSize = New Size(104, 10)
        GetLeftSpacer().Name = "EmptySpaceItem2"
        GetLeftSpacer().Size = New Size(636, 10)
        GetLeftSpacer().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' ProgressItem
        ' 
        GetProgressItem().Control = GetSearchPanel()
        GetProgressItem().Location = New Point(399, 0)
        GetProgressItem().MaxSize = New Size(0, 34)
        GetProgressItem().MinSize = New Size(104, 34)
        GetProgressItem().Name = "LayoutControlItem1"
        GetProgressItem().Size = New Size(636, 34)
        GetProgressItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetProgressItem().TextVisible = False
        ' 
        ' BottomSpacer
        ' 
        GetBottomSpacer().Location = New Point(399, 107)
        GetBottomSpacer().MaxSize = New Size(0, 30)
        GetBottomSpacer().MinSize = New Size(104, 30)
        GetBottomSpacer().Name = "EmptySpaceItem3"
        GetBottomSpacer().Size = New Size(636, 30)
        GetBottomSpacer().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' TopSpacerItem
        ' 
        GetTopSpacerItem().Location = New Point(391, 0)
        GetTopSpacerItem().MaxSize = New Size(8, 0)
        GetTopSpacerItem().MinSize = New Size(8, 24)
        GetTopSpacerItem().Name = "EmptySpaceItem4"
        GetTopSpacerItem().Size = New Size(8, 583)
        GetTopSpacerItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' PrimaryEditItem
        ' 
        GetPrimaryEditItem().ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        GetPrimaryEditItem().Control = GetPrimaryTextEdit()
        GetPrimaryEditItem().CustomizationFormText = "Code Requête"
        GetPrimaryEditItem().Location = New Point(399, 205)
        GetPrimaryEditItem().MaxSize = New Size(0, 32)
        GetPrimaryEditItem().MinSize = New Size(156, 32)
        GetPrimaryEditItem().Name = "LayoutControlItem9"
        GetPrimaryEditItem().Padding = New DevExpress.XtraLayout.Utils.Padding(12, 4, 4, 4)
        GetPrimaryEditItem().Size = New Size(636, 32)
        GetPrimaryEditItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetPrimaryEditItem().Text = "Code Requête"
        GetPrimaryEditItem().TextSize = New Size(97, 13)
        ' 
        ' MiddleSpacerItem
        ' 
        GetMiddleSpacerItem().Location = New Point(399, 171)
        GetMiddleSpacerItem().MaxSize = New Size(0, 10)
        GetMiddleSpacerItem().MinSize = New Size(104, 10)
        GetMiddleSpacerItem().Name = "EmptySpaceItem6"
        GetMiddleSpacerItem().Size = New Size(636, 10)
        GetMiddleSpacerItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' ThirdEditItem
        ' 
        GetThirdEditItem().ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        GetThirdEditItem().Control = GetSecondaryTextEdit()
        GetThirdEditItem().ControlAlignment = ContentAlignment.TopLeft
        GetThirdEditItem().CustomizationFormText = "Menu Named"
        GetThirdEditItem().Location = New Point(399, 237)
        GetThirdEditItem().MaxSize = New Size(0, 32)
        GetThirdEditItem().MinSize = New Size(156, 32)
        GetThirdEditItem().Name = "LayoutControlItem5"
        GetThirdEditItem().Padding = New DevExpress.XtraLayout.Utils.Padding(12, 4, 4, 4)
        GetThirdEditItem().Size = New Size(636, 32)
        GetThirdEditItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetThirdEditItem().Text = "Menu Named"
        GetThirdEditItem().TextSize = New Size(97, 13)
        ' 
        ' SecondaryEditItem
        ' 
        GetSecondaryEditItem().ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        GetSecondaryEditItem().Control = GetThirdTextEdit()
        GetSecondaryEditItem().ControlAlignment = ContentAlignment.TopLeft
        GetSecondaryEditItem().CustomizationFormText = "Options"
        GetSecondaryEditItem().Location = New Point(399, 269)
        GetSecondaryEditItem().MaxSize = New Size(0, 32)
        GetSecondaryEditItem().MinSize = New Size(156, 32)
        GetSecondaryEditItem().Name = "txtDescript"
        GetSecondaryEditItem().Padding = New DevExpress.XtraLayout.Utils.Padding(12, 4, 4, 4)
        GetSecondaryEditItem().Size = New Size(636, 32)
        GetSecondaryEditItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetSecondaryEditItem().Text = "Options"
        GetSecondaryEditItem().TextSize = New Size(97, 13)
        ' 
        ' BottomSpacerItem
        ' 
        GetBottomSpacerItem().Location = New Point(399, 301)
        GetBottomSpacerItem().MinSize = New Size(104, 24)
        GetBottomSpacerItem().Name = "EmptySpaceItem8"
        GetBottomSpacerItem().Size = New Size(636, 282)
        GetBottomSpacerItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' FillerSpacerItem
        ' 
        GetFillerSpacerItem().Location = New Point(399, 181)
        GetFillerSpacerItem().MaxSize = New Size(0, 24)
        GetFillerSpacerItem().MinSize = New Size(104, 24)
        GetFillerSpacerItem().Name = "LayoutControlItem2"
        GetFillerSpacerItem().Size = New Size(533, 24)
        GetFillerSpacerItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' CheckEditItem
        ' 
        GetCheckEditItem().Control = GetUseDefaultsCheck()
        GetCheckEditItem().Location = New Point(932, 181)
        GetCheckEditItem().MaxSize = New Size(103, 24)
        GetCheckEditItem().MinSize = New Size(103, 24)
        GetCheckEditItem().Name = StringResources2.GetString(-1982310006)
        GetCheckEditItem().Size = New Size(103, 24)
        GetCheckEditItem().SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        GetCheckEditItem().TextVisible = False
        ' 
        ' IconCollection
        ' 
        GetIconCollection().ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        GetIconCollection().Images.SetKeyName(0, "Close.png")
        GetIconCollection().Images.SetKeyName(1, "web.png")
        GetIconCollection().Images.SetKeyName(2, "on_off.png")
        GetIconCollection().Images.SetKeyName(3, "stop-watch.png")
        GetIconCollection().Images.SetKeyName(4, "mail-send.png")
        GetIconCollection().Images.SetKeyName(5, "RDP.png")
        GetIconCollection().Images.SetKeyName(6, "up-info.png")
        GetIconCollection().Images.SetKeyName(7, "evaluate-128.png")
        GetIconCollection().Images.SetKeyName(8, "database-edit-128.png")
        GetIconCollection().Images.SetKeyName(9, "check-128.png")
        GetIconCollection().Images.SetKeyName(10, "isql-128.png")
        GetIconCollection().Images.SetKeyName(11, "data-transfer-128.png")
        GetIconCollection().Images.SetKeyName(12, "download-128.png")
        GetIconCollection().Images.SetKeyName(13, "excel-128.png")
        GetIconCollection().Images.SetKeyName(14, "folder-export-128.png")
        GetIconCollection().Images.SetKeyName(15, "shred-128-inner.png")
        GetIconCollection().Images.SetKeyName(16, "view-128.png")
        GetIconCollection().Images.SetKeyName(17, "queries-128.png")
        GetIconCollection().Images.SetKeyName(18, "multi-user-128.png")
        GetIconCollection().Images.SetKeyName(19, "mas-user-128.png")
        GetIconCollection().Images.SetKeyName(20, "key-128.png")
        GetIconCollection().Images.SetKeyName(21, "edited-128.png")
        GetIconCollection().Images.SetKeyName(22, "write-file-128.png")
        GetIconCollection().Images.SetKeyName(23, "ignore-128.png")
        GetIconCollection().Images.SetKeyName(24, "debug-128-inner.png")
        GetIconCollection().Images.SetKeyName(25, "validate-128.png")
        GetIconCollection().Images.SetKeyName(26, "edition-128.png")
        GetIconCollection().Images.SetKeyName(27, "transfer-128.png")
        GetIconCollection().Images.SetKeyName(28, "save-file-128-inner.png")
        GetIconCollection().Images.SetKeyName(29, "setting-128.png")
        GetIconCollection().Images.SetKeyName(30, "param-exp-128.png")
        GetIconCollection().Images.SetKeyName(31, "parameter-128-inner.png")
        GetIconCollection().Images.SetKeyName(32, "delete-note-128.png")
        GetIconCollection().Images.SetKeyName(33, "setting-user2-128-in.png")
        GetIconCollection().Images.SetKeyName(34, "user_admin-128.png")
        GetIconCollection().Images.SetKeyName(35, "star-explorer-plus-128-inner.png")
        GetIconCollection().Images.SetKeyName(36, "files-128.png")
        GetIconCollection().Images.SetKeyName(37, "transform-128.png")
        GetIconCollection().Images.SetKeyName(38, "filter-128.png")
        GetIconCollection().Images.SetKeyName(39, "records-128.png")
        GetIconCollection().Images.SetKeyName(40, "list-128-inner.png")
        GetIconCollection().Images.SetKeyName(41, "open-file-128.png")
        GetIconCollection().Images.SetKeyName(42, "save-128.png")
        GetIconCollection().Images.SetKeyName(43, "quit-128-inner.png")
        GetIconCollection().Images.SetKeyName(44, "switch-user-128.png")
        GetIconCollection().Images.SetKeyName(45, "switch-base-128.png")
        GetIconCollection().Images.SetKeyName(46, "run-128.png")
        GetIconCollection().Images.SetKeyName(47, "arrow-down-128-inner.png")
        GetIconCollection().Images.SetKeyName(48, "deepl-128.png")
        GetIconCollection().Images.SetKeyName(49, "chatgpt-128.png")
        GetIconCollection().Images.SetKeyName(50, "gemini-128.png")
        GetIconCollection().Images.SetKeyName(51, "telleza-128-blue-inner.png")
        GetIconCollection().Images.SetKeyName(52, "consult-128.png")
        GetIconCollection().Images.SetKeyName(53, "source-code-128.png")
        GetIconCollection().Images.SetKeyName(54, "sage-128-inner.png")
        GetIconCollection().Images.SetKeyName(55, "lock-128-blue.png")
        GetIconCollection().Images.SetKeyName(56, "mdp.png")
        GetIconCollection().Images.SetKeyName(57, "database-128.png")
        GetIconCollection().Images.SetKeyName(58, "table-128.png")
        GetIconCollection().Images.SetKeyName(59, "colonne-128.png")
        GetIconCollection().Images.SetKeyName(60, "index-128.png")
        ' 
        ' ErrorProvider
        ' 
        GetErrorProvider().ContainerControl = Me
        GetErrorProvider().Icon = CType(resources.GetObject("ErrorProvider1.Icon"), Icon)
        ' 
        ' DeviceSetupForm
        ' 
        AcceptButton = GetSaveJobButton()
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        CancelButton = GetCancelButton()
        ClientSize = New Size(1059, 664)
        Controls.Add(GetLayoutControl())
        Controls.Add(GetRightDock())
        Controls.Add(GetBottomDock())
        Controls.Add(GetLeftDock())
        Controls.Add(GetTopDock())
        IconOptions.SvgImage = CType(resources.GetObject("DeviceSetupForm.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Name = "DeviceSetupForm"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Consulting"
        CType(GetBarManager(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetLayoutControl(), System.ComponentModel.ISupportInitialize).EndInit()
        GetLayoutControl().ResumeLayout(False)
        CType(GetUseDefaultsCheck().Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetContextMenu(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetTreeList(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetCheckEditor(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetSearchEditor().Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPathEditor().Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPrimaryTextEdit().Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetSecondaryTextEdit().Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetThirdTextEdit().Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetRootGroup(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetSpacerItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetSearchItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetFilterItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetCheckItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetBrowseEditItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPathItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetOptionItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetStatusItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetLeftSpacer(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetProgressItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetBottomSpacer(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetTopSpacerItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetPrimaryEditItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetMiddleSpacerItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetThirdEditItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetSecondaryEditItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetBottomSpacerItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetFillerSpacerItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetCheckEditItem(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetIconCollection(), System.ComponentModel.ISupportInitialize).EndInit()
        CType(GetErrorProvider(), System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
