Partial Friend NotInheritable Class DeviceSetupForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents _barManager As DevExpress.XtraBars.BarManager
    Friend WithEvents _mainBar As DevExpress.XtraBars.Bar
    Friend WithEvents _barDockTop, _barDockBottom, _barDockLeft, _barDockRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents _barButtonSave, _barButtonDelete, _barButtonRefresh, _barButtonExport, _barButtonImport, _barButtonPrint, _barButtonFilter, _barButtonSearch, _barButtonCopy, _barButtonPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _layoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents _saveButton, _cancelButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents _rootLayoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents _treeLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _buttonsLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _emptySpaceBottom As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents _treeList As DevExpress.XtraTreeList.TreeList
    Friend WithEvents _treeNameColumn, _treeCheckColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents _checkEditRepository As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents _emptySpaceTop As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents _nameLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _nameEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents _emptySpaceMiddle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents _dropDownButton As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents _pathEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents _pathSelector As SeparatorLabel
    Friend WithEvents _pathLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _buttonLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _dropDownLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _browseLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _emptySpaceLeft As DevExpress.XtraLayout.EmptySpaceItem

End Class
