''' <summary>
''' The job editor: the source (a file or image, or a drive), the
''' output folder, the case and evidence references and notes, and the tree of artifact profiles
''' the job searches for. The designer builds its controls through the Get/Set pairs below.
''' </summary>
Partial Friend NotInheritable Class DeviceSetupForm
    Inherits DevExpress.XtraEditors.XtraForm

    Private _components As System.ComponentModel.IContainer
    Private _job As JobContext
    Private _sourceType As RENLAVO.Sources.SourceType
    Private _sourceKind As ErrorKind2
    Private _filterText As String = String.Empty
    Private _isConfirmed As Boolean
    Private ReadOnly _profiles As List(Of Profiles.ProfileEntry) = CreateProfiles()
    Private _printButton As DevExpress.XtraBars.BarButtonItem
    Private _undoButton As DevExpress.XtraBars.BarButtonItem
    Private _redoButton As DevExpress.XtraBars.BarButtonItem
    Private _option256Item As DevExpress.XtraBars.BarButtonItem
    Private _copyButton As DevExpress.XtraBars.BarButtonItem
    Private _filterToggleItem As DevExpress.XtraBars.BarToggleSwitchItem
    Private _cutButton As DevExpress.XtraBars.BarButtonItem
    Private _newButton As DevExpress.XtraBars.BarButtonItem
    Private _browseItem As DevExpress.XtraBars.BarButtonItem
    Private _chooseDeviceItem As DevExpress.XtraBars.BarButtonItem
    Private _useDefaultsCheck As DevExpress.XtraEditors.CheckEdit
    Private _searchPanel As SeparatorLabel
    Private _contextMenu As DevExpress.XtraBars.PopupMenu
    Private _primaryTextEdit As DevExpress.XtraEditors.TextEdit
    Private _secondaryTextEdit As DevExpress.XtraEditors.TextEdit
    Private _thirdTextEdit As DevExpress.XtraEditors.TextEdit
    Private _spacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Private _progressItem As DevExpress.XtraLayout.LayoutControlItem
    Private _bottomSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Private _primaryEditItem As DevExpress.XtraLayout.LayoutControlItem
    Private _thirdEditItem As DevExpress.XtraLayout.LayoutControlItem
    Private _secondaryEditItem As DevExpress.XtraLayout.LayoutControlItem
    Private _fillerSpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Private _checkEditItem As DevExpress.XtraLayout.LayoutControlItem
    Private _iconCollection As DevExpress.Utils.ImageCollection
    Private _errorProvider As System.Windows.Forms.ErrorProvider

    Public Sub New()
        InitializeComponent()
        AddHandler GetBrowseItem().ItemClick, AddressOf ChooseFile
        AddHandler GetChooseDeviceItem().ItemClick, AddressOf ChooseDrive
        AddHandler Load, AddressOf ShowJob
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The job the editor shows and, when saved, changes.
    ''' </summary>
    Public Sub SetSettingsModel(job As JobContext)
        _job = job
        _sourceType = job.GetSourceType()
    End Sub

    ''' <summary>
    ''' The side of the job that the validator refused: its field shows the refusal.
    ''' </summary>
    Public Sub SetSourceKind(kind As ErrorKind2)
        _sourceKind = kind
    End Sub

    ''' <summary>
    ''' The validator's message for the refused side.
    ''' </summary>
    Public Sub SetFilterText(text As String)
        _filterText = text
    End Sub

    ''' <summary>
    ''' True once the job has been saved.
    ''' </summary>
    Public Function GetIsConfirmed() As Boolean
        Return _isConfirmed
    End Function

    ''' <summary>
    ''' One group per block of 40 codes of the artifacts that the search knows (the DrameVelV4
    ''' members), named by the start their members' names share, and one profile per artifact.
    ''' </summary>
    Private Shared Function CreateProfiles() As List(Of Profiles.ProfileEntry)
        Const Prefix As String = "DrameVelV4"
        Dim profiles As New List(Of Profiles.ProfileEntry)()
        Dim artifacts = [Enum].GetNames(GetType(BrowserArtifactType)).Where(Function(n) n.StartsWith(Prefix) AndAlso n.Length > Prefix.Length).
            Select(Function(n) DirectCast([Enum].Parse(GetType(BrowserArtifactType), n), BrowserArtifactType)).Distinct()
        For Each block In artifacts.GroupBy(Function(a) CInt(a) \ 40).OrderBy(Function(g) g.Key)
            Dim names As List(Of String) = block.Select(Function(a) a.ToString().Substring(Prefix.Length)).ToList()
            Dim common As String = names(0)
            For Each name As String In names
                While Not name.StartsWith(common)
                    common = common.Substring(0, common.Length - 1)
                End While
            Next
            ' A group's name ends where a word of the shared start ends.
            If names.Count > 1 Then
                While common.Length > 0 AndAlso names.Any(Function(n) n.Length > common.Length AndAlso Not Char.IsUpper(n(common.Length)))
                    common = common.Substring(0, common.Length - 1)
                End While
            End If
            Dim groupId As Integer = -(block.Key + 1)
            profiles.Add(New Profiles.ProfileEntry(groupId, If(common.Length > 0, common, names(0)), -1))
            For Each artifact As BrowserArtifactType In block
                profiles.Add(New Profiles.ProfileEntry(groupId, CInt(artifact), artifact.ToString().Substring(Prefix.Length), artifact, BrowserFileKind.FileSystem))
            Next
        Next
        Return profiles
    End Function

    Private Sub ShowJob(sender As Object, e As EventArgs)
        GetBarManager().AllowCustomization = False
        GetBarManager().AllowQuickCustomization = False
        GetLayoutControl().AllowCustomization = False

        GetSearchEditor().Text = _job.GetSourceFileName()
        GetPathEditor().Text = If(String.IsNullOrEmpty(_job.GetSourceRoot()), RENLAVO.Utilities.Patterns.SingletonBase(Of UserSettings).Instance.GetOutputFolder(), _job.GetSourceRoot())
        GetPrimaryTextEdit().Text = _job.GetLogPath()
        GetSecondaryTextEdit().Text = _job.GetTempPath()
        GetThirdTextEdit().Text = _job.GetHostName()
        GetUseDefaultsCheck().Checked = RENLAVO.Utilities.Patterns.SingletonBase(Of UserSettings).Instance.GetEnabled()

        Select Case _sourceKind
            Case ErrorKind2.Input
                GetErrorProvider().SetError(GetSearchEditor(), _filterText)
            Case ErrorKind2.Output
                GetErrorProvider().SetError(GetPathEditor(), _filterText)
        End Select

        GetTreeList().DataSource = _profiles
        ShowProfiles(_job.GetResultEntries())
    End Sub

    ''' <summary>
    ''' Checks the profiles of the given artifacts; with none, a new job checks every profile of
    ''' its kind of source when the defaults are on.
    ''' </summary>
    Private Sub ShowProfiles(artifacts As List(Of BrowserArtifactType))
        Dim tree As DevExpress.XtraTreeList.TreeList = GetTreeList()
        tree.NodesIterator.DoOperation(New SetColumnValueOperation(GetValueColumn(), False))
        If artifacts.Count > 0 Then
            tree.NodesIterator.DoOperation(New TreeNodeStateOperation(GetValueColumn(), artifacts, 1))
        ElseIf GetUseDefaultsCheck().Checked Then
            tree.NodesIterator.DoOperation(New ProfileEnableOperation(BrowserFileKind.FileSystem))
        End If
        tree.NodesIterator.DoOperation(New TreeNodeStateOperation(GetValueColumn(), artifacts, 2))
        tree.NodesIterator.DoOperation(New ExpandCollapseOperation())
        Dim finder As New FirstEnabledNodeFinder()
        tree.NodesIterator.DoOperation(finder)
        tree.SetFocusedNode(finder.GetFirstEnabledNode())
    End Sub

    ''' <summary>
    ''' A group's check sets all its profiles; a profile's check sets its group's.
    ''' </summary>
    Private Sub ProfileChecked(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles _treeList.CellValueChanged
        If e.Node.ParentNode Is Nothing Then
            Dim setValue As New SetColumnValueOperation(GetValueColumn(), Convert.ToBoolean(e.Value))
            For Each child As DevExpress.XtraTreeList.Nodes.TreeListNode In e.Node.Nodes
                setValue.Execute(child)
            Next
        End If
        GetTreeList().NodesIterator.DoOperation(New SetColumnValueOperation2(GetValueColumn(), False, 2))
    End Sub

    Private Sub SetSource(path As String, type As RENLAVO.Sources.SourceType)
        GetSearchEditor().Text = path
        _sourceType = type
        GetErrorProvider().SetError(GetSearchEditor(), String.Empty)
    End Sub

    Private Sub ChooseFile(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Using dialog As New OpenFileDialog()
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                SetSource(dialog.FileName, RENLAVO.Utilities.DiscUtils.SourceIdentifier.GetSourceType(dialog.FileName))
            End If
        End Using
    End Sub

    Private Sub ChooseDrive(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Using selection As New DeviceSelectionForm()
            If selection.ShowDialog(Me) = DialogResult.OK AndAlso selection.SelectedDevice IsNot Nothing Then
                SetSource(selection.SelectedDevice.DeviceID, RENLAVO.Sources.SourceType.PhysicalDisk)
            End If
        End Using
    End Sub

    Private Sub ChooseOutputFolder(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles _pathEdit.ButtonClick
        Using dialog As New FolderBrowserDialog()
            dialog.SelectedPath = GetPathEditor().Text
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                GetPathEditor().Text = dialog.SelectedPath
                GetErrorProvider().SetError(GetPathEditor(), String.Empty)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A job needs a source and an output folder; it is saved queued, to run again.
    ''' </summary>
    Private Sub SaveJob(sender As Object, e As EventArgs) Handles _saveButton.Click
        If String.IsNullOrEmpty(GetSearchEditor().Text) Then
            GetErrorProvider().SetError(GetSearchEditor(), "Choose the source of the job.")
            Return
        End If
        If String.IsNullOrEmpty(GetPathEditor().Text) Then
            GetErrorProvider().SetError(GetPathEditor(), "Choose the output folder of the job.")
            Return
        End If

        Dim selected As New List(Of BrowserArtifactType)()
        GetTreeList().NodesIterator.DoOperation(New SelectedProfileCollector(selected))
        _job.SetSourceFileName(GetSearchEditor().Text)
        _job.SetSourceType(_sourceType)
        _job.SetSourceRoot(GetPathEditor().Text)
        _job.SetLogPath(GetPrimaryTextEdit().Text)
        _job.SetTempPath(GetSecondaryTextEdit().Text)
        _job.SetHostName(GetThirdTextEdit().Text)
        _job.SetResultEntries(selected)
        _job.SetState(JobStatus.Queued)
        RENLAVO.Utilities.Patterns.SingletonBase(Of UserSettings).Instance.SetOutputFolder(GetPathEditor().Text)
        RENLAVO.Utilities.Patterns.SingletonBase(Of UserSettings).Instance.SetEnabled(GetUseDefaultsCheck().Checked)

        _isConfirmed = True
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Function GetBarManager() As DevExpress.XtraBars.BarManager
        Return _barManager
    End Function

    Private Sub SetBarManager(value As DevExpress.XtraBars.BarManager)
        _barManager = value
    End Sub

    Private Function GetToolBar() As DevExpress.XtraBars.Bar
        Return _mainBar
    End Function

    Private Sub SetToolBar(value As DevExpress.XtraBars.Bar)
        _mainBar = value
    End Sub

    Private Function GetOpenButton() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonCopy
    End Function

    Private Sub SetOpenButton(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonCopy = value
    End Sub

    Private Function GetSaveButton() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonSave
    End Function

    Private Sub SetSaveButton(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonSave = value
    End Sub

    Private Function GetPrintButton() As DevExpress.XtraBars.BarButtonItem
        Return _printButton
    End Function

    Private Sub SetPrintButton(value As DevExpress.XtraBars.BarButtonItem)
        _printButton = value
    End Sub

    Private Function GetUndoButton() As DevExpress.XtraBars.BarButtonItem
        Return _undoButton
    End Function

    Private Sub SetUndoButton(value As DevExpress.XtraBars.BarButtonItem)
        _undoButton = value
    End Sub

    Private Function GetRedoButton() As DevExpress.XtraBars.BarButtonItem
        Return _redoButton
    End Function

    Private Sub SetRedoButton(value As DevExpress.XtraBars.BarButtonItem)
        _redoButton = value
    End Sub

    Private Function GetOption32Item() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonDelete
    End Function

    Private Sub SetOption32Item(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonDelete = value
    End Sub

    Private Function GetOption128Item() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonPrint
    End Function

    Private Sub SetOption128Item(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonPrint = value
    End Sub

    Private Function GetOption256Item() As DevExpress.XtraBars.BarButtonItem
        Return _option256Item
    End Function

    Private Sub SetOption256Item(value As DevExpress.XtraBars.BarButtonItem)
        _option256Item = value
    End Sub

    Private Function GetHelpButton() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonRefresh
    End Function

    Private Sub SetHelpButton(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonRefresh = value
    End Sub

    Private Function GetCopyButton() As DevExpress.XtraBars.BarButtonItem
        Return _copyButton
    End Function

    Private Sub SetCopyButton(value As DevExpress.XtraBars.BarButtonItem)
        _copyButton = value
    End Sub

    Private Function GetPasteButton() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonPaste
    End Function

    Private Sub SetPasteButton(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonPaste = value
    End Sub

    Private Function GetFilterToggleItem() As DevExpress.XtraBars.BarToggleSwitchItem
        Return _filterToggleItem
    End Function

    Private Sub SetFilterToggleItem(value As DevExpress.XtraBars.BarToggleSwitchItem)
        _filterToggleItem = value
    End Sub

    Private Function GetCollapseAllItem() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonExport
    End Function

    Private Sub SetCollapseAllItem(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonExport = value
    End Sub

    Private Function GetExpandAllItem() As DevExpress.XtraBars.BarButtonItem
        Return _barButtonSearch
    End Function

    Private Sub SetExpandAllItem(value As DevExpress.XtraBars.BarButtonItem)
        _barButtonSearch = value
    End Sub

    Private Function GetCutButton() As DevExpress.XtraBars.BarButtonItem
        Return _cutButton
    End Function

    Private Sub SetCutButton(value As DevExpress.XtraBars.BarButtonItem)
        _cutButton = value
    End Sub

    Private Function GetTopDock() As DevExpress.XtraBars.BarDockControl
        Return _barDockTop
    End Function

    Private Sub SetTopDock(value As DevExpress.XtraBars.BarDockControl)
        _barDockTop = value
    End Sub

    Private Function GetLeftDock() As DevExpress.XtraBars.BarDockControl
        Return _barDockBottom
    End Function

    Private Sub SetLeftDock(value As DevExpress.XtraBars.BarDockControl)
        _barDockBottom = value
    End Sub

    Private Function GetRightDock() As DevExpress.XtraBars.BarDockControl
        Return _barDockLeft
    End Function

    Private Sub SetRightDock(value As DevExpress.XtraBars.BarDockControl)
        _barDockLeft = value
    End Sub

    Private Function GetBottomDock() As DevExpress.XtraBars.BarDockControl
        Return _barDockRight
    End Function

    Private Sub SetBottomDock(value As DevExpress.XtraBars.BarDockControl)
        _barDockRight = value
    End Sub

    Private Function GetNewButton() As DevExpress.XtraBars.BarButtonItem
        Return _newButton
    End Function

    Private Sub SetNewButton(value As DevExpress.XtraBars.BarButtonItem)
        _newButton = value
    End Sub

    Private Function GetBrowseItem() As DevExpress.XtraBars.BarButtonItem
        Return _browseItem
    End Function

    Private Sub SetBrowseItem(value As DevExpress.XtraBars.BarButtonItem)
        _browseItem = value
    End Sub

    Private Function GetChooseDeviceItem() As DevExpress.XtraBars.BarButtonItem
        Return _chooseDeviceItem
    End Function

    Private Sub SetChooseDeviceItem(value As DevExpress.XtraBars.BarButtonItem)
        _chooseDeviceItem = value
    End Sub

    Private Function GetLayoutControl() As DevExpress.XtraLayout.LayoutControl
        Return _layoutControl
    End Function

    Private Sub SetLayoutControl(value As DevExpress.XtraLayout.LayoutControl)
        _layoutControl = value
    End Sub

    Private Function GetUseDefaultsCheck() As DevExpress.XtraEditors.CheckEdit
        Return _useDefaultsCheck
    End Function

    Private Sub SetUseDefaultsCheck(value As DevExpress.XtraEditors.CheckEdit)
        _useDefaultsCheck = value
    End Sub

    Private Function GetSearchPanel() As SeparatorLabel
        Return _searchPanel
    End Function

    Private Sub SetSearchPanel(value As SeparatorLabel)
        _searchPanel = value
    End Sub

    Private Function GetDataSource() As SeparatorLabel
        Return _pathSelector
    End Function

    Private Sub SetDataSource(value As SeparatorLabel)
        _pathSelector = value
    End Sub

    Private Function GetDropDownButton() As DevExpress.XtraEditors.DropDownButton
        Return _dropDownButton
    End Function

    Private Sub SetDropDownButton(value As DevExpress.XtraEditors.DropDownButton)
        _dropDownButton = value
    End Sub

    Private Function GetContextMenu() As DevExpress.XtraBars.PopupMenu
        Return _contextMenu
    End Function

    Private Sub SetContextMenu(value As DevExpress.XtraBars.PopupMenu)
        _contextMenu = value
    End Sub

    Private Function GetTreeList() As DevExpress.XtraTreeList.TreeList
        Return _treeList
    End Function

    Private Sub SetTreeList(value As DevExpress.XtraTreeList.TreeList)
        _treeList = value
    End Sub

    Private Function GetNameColumn() As DevExpress.XtraTreeList.Columns.TreeListColumn
        Return _treeNameColumn
    End Function

    Private Sub SetNameColumn(value As DevExpress.XtraTreeList.Columns.TreeListColumn)
        _treeNameColumn = value
    End Sub

    Private Function GetValueColumn() As DevExpress.XtraTreeList.Columns.TreeListColumn
        Return _treeCheckColumn
    End Function

    Private Sub SetValueColumn(value As DevExpress.XtraTreeList.Columns.TreeListColumn)
        _treeCheckColumn = value
    End Sub

    Private Function GetCheckEditor() As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Return _checkEditRepository
    End Function

    Private Sub SetCheckEditor(value As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        _checkEditRepository = value
    End Sub

    Private Function GetCancelButton() As DevExpress.XtraEditors.SimpleButton
        Return _cancelButton
    End Function

    Private Sub SetCancelButton(value As DevExpress.XtraEditors.SimpleButton)
        _cancelButton = value
    End Sub

    Private Function GetSaveJobButton() As DevExpress.XtraEditors.SimpleButton
        Return _saveButton
    End Function

    Private Sub SetSaveJobButton(value As DevExpress.XtraEditors.SimpleButton)
        _saveButton = value
    End Sub

    Private Function GetSearchEditor() As DevExpress.XtraEditors.TextEdit
        Return _nameEdit
    End Function

    Private Sub SetSearchEditor(value As DevExpress.XtraEditors.TextEdit)
        _nameEdit = value
    End Sub

    Private Function GetPathEditor() As DevExpress.XtraEditors.ButtonEdit
        Return _pathEdit
    End Function

    Private Sub SetPathEditor(value As DevExpress.XtraEditors.ButtonEdit)
        _pathEdit = value
    End Sub

    Private Function GetPrimaryTextEdit() As DevExpress.XtraEditors.TextEdit
        Return _primaryTextEdit
    End Function

    Private Sub SetPrimaryTextEdit(value As DevExpress.XtraEditors.TextEdit)
        _primaryTextEdit = value
    End Sub

    Private Function GetSecondaryTextEdit() As DevExpress.XtraEditors.TextEdit
        Return _secondaryTextEdit
    End Function

    Private Sub SetSecondaryTextEdit(value As DevExpress.XtraEditors.TextEdit)
        _secondaryTextEdit = value
    End Sub

    Private Function GetThirdTextEdit() As DevExpress.XtraEditors.TextEdit
        Return _thirdTextEdit
    End Function

    Private Sub SetThirdTextEdit(value As DevExpress.XtraEditors.TextEdit)
        _thirdTextEdit = value
    End Sub

    Private Function GetRootGroup() As DevExpress.XtraLayout.LayoutControlGroup
        Return _rootLayoutGroup
    End Function

    Private Sub SetRootGroup(value As DevExpress.XtraLayout.LayoutControlGroup)
        _rootLayoutGroup = value
    End Sub

    Private Function GetSpacerItem() As DevExpress.XtraLayout.EmptySpaceItem
        Return _spacerItem
    End Function

    Private Sub SetSpacerItem(value As DevExpress.XtraLayout.EmptySpaceItem)
        _spacerItem = value
    End Sub

    Private Function GetSearchItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _buttonLayoutItem
    End Function

    Private Sub SetSearchItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _buttonLayoutItem = value
    End Sub

    Private Function GetFilterItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _buttonsLayoutItem
    End Function

    Private Sub SetFilterItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _buttonsLayoutItem = value
    End Sub

    Private Function GetCheckItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _treeLayoutItem
    End Function

    Private Sub SetCheckItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _treeLayoutItem = value
    End Sub

    Private Function GetBrowseEditItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _browseLayoutItem
    End Function

    Private Sub SetBrowseEditItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _browseLayoutItem = value
    End Sub

    Private Function GetPathItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _nameLayoutItem
    End Function

    Private Sub SetPathItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _nameLayoutItem = value
    End Sub

    Private Function GetOptionItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _dropDownLayoutItem
    End Function

    Private Sub SetOptionItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _dropDownLayoutItem = value
    End Sub

    Private Function GetStatusItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _pathLayoutItem
    End Function

    Private Sub SetStatusItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _pathLayoutItem = value
    End Sub

    Private Function GetLeftSpacer() As DevExpress.XtraLayout.EmptySpaceItem
        Return _emptySpaceLeft
    End Function

    Private Sub SetLeftSpacer(value As DevExpress.XtraLayout.EmptySpaceItem)
        _emptySpaceLeft = value
    End Sub

    Private Function GetProgressItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _progressItem
    End Function

    Private Sub SetProgressItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _progressItem = value
    End Sub

    Private Function GetBottomSpacer() As DevExpress.XtraLayout.EmptySpaceItem
        Return _bottomSpacer
    End Function

    Private Sub SetBottomSpacer(value As DevExpress.XtraLayout.EmptySpaceItem)
        _bottomSpacer = value
    End Sub

    Private Function GetTopSpacerItem() As DevExpress.XtraLayout.EmptySpaceItem
        Return _emptySpaceTop
    End Function

    Private Sub SetTopSpacerItem(value As DevExpress.XtraLayout.EmptySpaceItem)
        _emptySpaceTop = value
    End Sub

    Private Function GetPrimaryEditItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _primaryEditItem
    End Function

    Private Sub SetPrimaryEditItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _primaryEditItem = value
    End Sub

    Private Function GetMiddleSpacerItem() As DevExpress.XtraLayout.EmptySpaceItem
        Return _emptySpaceMiddle
    End Function

    Private Sub SetMiddleSpacerItem(value As DevExpress.XtraLayout.EmptySpaceItem)
        _emptySpaceMiddle = value
    End Sub

    Private Function GetThirdEditItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _thirdEditItem
    End Function

    Private Sub SetThirdEditItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _thirdEditItem = value
    End Sub

    Private Function GetSecondaryEditItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _secondaryEditItem
    End Function

    Private Sub SetSecondaryEditItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _secondaryEditItem = value
    End Sub

    Private Function GetBottomSpacerItem() As DevExpress.XtraLayout.EmptySpaceItem
        Return _emptySpaceBottom
    End Function

    Private Sub SetBottomSpacerItem(value As DevExpress.XtraLayout.EmptySpaceItem)
        _emptySpaceBottom = value
    End Sub

    Private Function GetFillerSpacerItem() As DevExpress.XtraLayout.EmptySpaceItem
        Return _fillerSpacerItem
    End Function

    Private Sub SetFillerSpacerItem(value As DevExpress.XtraLayout.EmptySpaceItem)
        _fillerSpacerItem = value
    End Sub

    Private Function GetCheckEditItem() As DevExpress.XtraLayout.LayoutControlItem
        Return _checkEditItem
    End Function

    Private Sub SetCheckEditItem(value As DevExpress.XtraLayout.LayoutControlItem)
        _checkEditItem = value
    End Sub

    Private Function GetIconCollection() As DevExpress.Utils.ImageCollection
        Return _iconCollection
    End Function

    Private Sub SetIconCollection(value As DevExpress.Utils.ImageCollection)
        _iconCollection = value
    End Sub

    Private Function GetErrorProvider() As System.Windows.Forms.ErrorProvider
        Return _errorProvider
    End Function

    Private Sub SetErrorProvider(value As System.Windows.Forms.ErrorProvider)
        _errorProvider = value
    End Sub

End Class
