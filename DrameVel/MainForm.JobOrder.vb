' Declares the main form's job and log controls (layout, progress bar, two grids with columns, SVG
' image sets, popup menus) and handles reordering of the focused job. Two menu handlers take the
' entry from GetFocusedJob, move it within _jobEntries, focus its new row with FocusRow, then call
' DeleteSelectedJobs. Any change in the jobs view's row count scrolls that view to its last
' visible row.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DrameVel.Import

Partial Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents _layoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents _layoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents _spacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents _progressBar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents _progressItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _spacerItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents _splitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _gridItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _jobsGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents _jobsGridView As GridView
    Friend WithEvents _columnStatus As GridColumn
    Friend WithEvents _columnName As GridColumn
    Friend WithEvents _logGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents _logGridView As GridView
    Friend WithEvents _tracker As SummaryPanel
    Friend WithEvents _logGridItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents _svgImages As DevExpress.Utils.SvgImageCollection
    Friend WithEvents _columnLevel As GridColumn
    Friend WithEvents _columnTime As GridColumn
    Friend WithEvents _columnMessage As GridColumn
    Friend WithEvents _columnPath As GridColumn
    Friend WithEvents _columnSize As GridColumn
    Friend WithEvents _columnCount As GridColumn
    Friend WithEvents _svgImagesLog As DevExpress.Utils.SvgImageCollection
    Friend WithEvents _retryItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _cancelItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _pauseItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _resumeItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _stopItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _jobPopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents _columnAction As GridColumn
    Friend WithEvents _logCopyItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _logSaveItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _logClearItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _logPopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents _logExpandItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _logSubItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents _logFilterItem As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Runs on every change in the job view's row count, so adding or removing rows leaves the last
    ''' visible row in view.
    ''' </summary>
    Private Sub ScrollToLastRow() Handles _jobsGridView.RowCountChanged
        _jobsGridView.MoveLastVisible()
    End Sub

    ''' <summary>
    ''' The focused entry is removed and reinserted at index 0, so it becomes first while the others
    ''' keep their relative order; focus follows it to row 0 before DeleteSelectedJobs runs.
    ''' </summary>
    Private Sub MoveJobToTop() Handles _retryItem.ItemClick
        Dim entry As JobListEntry = GetFocusedJob()
        _jobEntries.Remove(entry)
        _jobEntries.Insert(0, entry)
        FocusRow(0)
        DeleteSelectedJobs()
    End Sub

    ''' <summary>
    ''' Swaps the focused entry with the one above it: with A, B, C, D and C focused at index 2,
    ''' removal gives A, B, D and insertion at 1 gives A, C, B, D.
    ''' </summary>
    Private Sub MoveJobUp() Handles _cancelItem.ItemClick
        Dim entry As JobListEntry = GetFocusedJob()
        Dim index As Integer = _jobEntries.IndexOf(entry)
        ' An entry at index 0 has nowhere to move, so nothing changes and DeleteSelectedJobs is
        ' not called.
        If index <> 0 Then
            _jobEntries.Remove(entry)
            _jobEntries.Insert(index - 1, entry)
            FocusRow(index - 1)
            DeleteSelectedJobs()
        End If
    End Sub
End Class
