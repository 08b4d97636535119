' Main window for a list of jobs kept in a SQLite database file. It shows each job's status, keeps
' a running log, and holds off system sleep while it is open. The previous thread execution state
' is saved when the form loads and restored in OnClosed. Job rows live in _jobEntries. Details for
' the focused row are read back from _database by address, and that job's working directory is
' kept in _jobName for the folder and export commands. Log lines always reach _logEntries for
' display; persistent ones also go to _logBuilder or to the processor's current item.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Patterns

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.Utils.Taskbar
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout

Imports DrameVel.Import
Imports DrameVel.Logging

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm
    Inherits XtraForm

    Private ReadOnly _appContext As DataRecord
    ''' <summary>
    ''' Flag set tested in WndProc; only Bit15 is checked there, to decide whether device changes
    ''' trigger WaitUntilReady.
    ''' </summary>
    Private ReadOnly _powerOptions As StatusFlags
    Private ReadOnly _dataFolder As String
    Private ReadOnly _hidNotification As IntPtr
    Private ReadOnly _sessionId As Long
    Private ReadOnly _keepAwake As Boolean
    Private ReadOnly _isLoaded As Boolean
    Private ReadOnly _jobEntries As BindingList(Of JobListEntry)
    Private ReadOnly _logEntries As BindingList(Of ILogEntry)
    Private ReadOnly _baseTitle As String
    ''' <summary>
    ''' Open database document; CreateDatabase replaces it only after the store opens, and closing
    ''' or focus changes check whether it is enabled.
    ''' </summary>
    Private _document As SourceFile
    ''' <summary>
    ''' Working directory of the last focused job, set in ShowFocusedJobDetails. It serves as the
    ''' initial folder for the export dialogs and as the path the folder button opens.
    ''' </summary>
    Private _jobName As String
    ''' <summary>
    ''' Checked in HandleFormClosing; while it is False and the document is enabled, a close attempt
    ''' is cancelled.
    ''' </summary>
    Private _cancelRequested As Boolean
    Private _database As SqliteStore
    Private _dbVersion As String
    Private _elapsedTicks As Long
    ''' <summary>
    ''' Buffer for persistent log lines written while no ItemProcessor exists.
    ''' </summary>
    Private _logBuilder As StringBuilder
    Private _isClosing As Boolean
    ''' <summary>
    ''' Active processor; when Nothing, Running or Paused jobs found on focus are marked Failed, and
    ''' persistent log lines go to _logBuilder instead.
    ''' </summary>
    Private _backupTask As ItemProcessor
    Private _fileStore As RecentHistory
    ''' <summary>
    ''' Amount processed so far. It is the numerator of the per-minute rate and the base of the
    ''' remaining-time estimate in UpdateElapsedTime.
    ''' </summary>
    Private _currentBytes As Long
    ''' <summary>
    ''' Execution state returned by the first SetThreadExecutionState call, kept so OnClosed can put
    ''' it back.
    ''' </summary>
    Private _sleepState As UInteger
    Private _elapsedTimer As Stopwatch
    Private _pausedTicks As Long
    Private _remainingBytes As Long

    Private _components As IContainer
    Private _refreshTimer As System.Windows.Forms.Timer
    Private _elapsedTimer2 As System.Windows.Forms.Timer
    Private _taskbar As TaskbarAssistant
    Private _barDockTop As BarDockControl
    Private _barManager As BarManager
    Private _mainBar As Bar
    Private _newJobItem As BarButtonItem
    Private _editJobItem As BarButtonItem
    Private _deleteJobItem As BarButtonItem
    Private _moveUpItem As BarButtonItem
    Private _moveDownItem As BarButtonItem
    Private _refreshItem As BarButtonItem
    Private _openItem As BarButtonItem
    Private _jobsMenu As BarSubItem
    Private _skinPaletteItem As SkinPaletteDropDownButtonItem
    Private _copyItem As BarButtonItem
    Private _selectAllItem As BarButtonItem
    Private _exportCsvItem As BarButtonItem
    Private _exportXlsxItem As BarButtonItem
    Private _exportSubMenu As BarSubItem
    Private _aboutItem As BarButtonItem
    Private _helpItem As BarButtonItem
    Private _updateItem As BarButtonItem
    Private _settingsItem As BarButtonItem
    Private _logFolderItem As BarButtonItem
    Private _statusBar As Bar
    Private _statusButtonItem As BarButtonItem
    Private _statusStaticItem As BarStaticItem
    Private _dockBottom As BarDockControl
    Private _dockLeft As BarDockControl
    Private _dockRight As BarDockControl
    Private _contextItem As BarButtonItem
    Private _rowPopupMenu As PopupMenu
    Private _logMoreSubItem As BarSubItem
    Private _logMoreItem As BarButtonItem

    Protected Overrides ReadOnly Property ShowMode As FormShowMode
        Get
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    Protected Overrides Sub OnClosed(ByVal a As EventArgs)
        MyBase.OnClosed(a)

        ' SetThreadExecutionState returns the state in force before a call, so passing the saved
        ' value undoes the continuous system-required request made in PreventSystemSleep.
        NativeMethods.SetThreadExecutionState(_sleepState)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_DEVICECHANGE
        If Not _isClosing AndAlso m.Msg = 537 Then
            ' DBT_DEVICEARRIVAL, DBT_DEVICEREMOVECOMPLETE
            If m.WParam.ToInt32() = 32768 OrElse m.WParam.ToInt32() = 32772 Then
                If (_powerOptions And StatusFlags.Bit15) = StatusFlags.Bit15 Then
                    WaitUntilReady()
                End If
            End If
        End If

        ' The message is always passed on to the base handler, whether or not it was acted on.
        MyBase.WndProc(m)
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As CancelEventArgs)
        If _document IsNot Nothing Then
            ' An enabled document with no cancel request blocks the close. HandleRunAction then
            ' gets the chance to stop work first.
            If _document.GetEnabled() = True AndAlso _cancelRequested = False Then
                e.Cancel = True
                HandleRunAction()
            End If
        End If

        ' The active palette name is stored on every closing attempt, including one cancelled
        ' above.
        SingletonBase(Of UserSettings).Instance.SetProfileName(UserLookAndFeel.Default.ActiveSvgPaletteName)

        NativeMethods.ClosedownHIDDeviceNotification(_hidNotification)
    End Sub

    Private Sub ApplyInitialSize(ByVal sender As Object, ByVal e As EventArgs)
        Dim bounds As Rectangle = Screen.PrimaryScreen.Bounds
        ' Size is a fraction of the primary screen; e.g. 1920x1080 gives 1920/1.8 = 1066.67 → 1067
        ' and 1080/1.4 = 771.43 → 771, since CInt rounds to nearest.
        Me.Size = New Size(CInt(bounds.Width / 1.8), CInt(bounds.Height / 1.4))
        Me.CenterToScreen()
    End Sub

    Private Sub PreventSystemSleep(ByVal sender As Object, ByVal e As EventArgs)
        ' ES_CONTINUOUS Or ES_SYSTEM_REQUIRED
        _sleepState = NativeMethods.SetThreadExecutionState(&H80000001UI)
        InitializeForm()
    End Sub

    Private Sub SetStatusCellEditor(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs)
        ' Only the one column named by this resource gets a custom editor; other columns keep
        ' their default editor.
        If e.Column.FieldName = StringResources2.GetString(-1982312716) Then
            Dim comboEdit As New RepositoryItemImageComboBox()
            comboEdit.SmallImages = GetSecondSvgImages()
            e.RepositoryItem = comboEdit

            ' A new single-item editor is built for each cell. It maps the cell's own value to
            ' image index 0, so the cell shows the first image from GetSecondSvgImages beside its
            ' value.
            comboEdit.Items.Add(
                New ImageComboBoxItem(e.CellValue, 0))
        End If
    End Sub

    Private Sub RefreshOnEvent(ByVal sender As Object, ByVal e As EventArgs)
        EditSelectedJob()
    End Sub

    Private Sub ShowFocusedJobDetails(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)
        Try
            Dim m As JobListEntry = GetFocusedJob()

            If m Is Nothing Then
                Exit Sub
            End If

            ' The grid row carries only summary fields, so the full JobContext is fetched from the
            ' database by the row's address.
            Dim o As JobContext = _database.Find(m.Address)
            If o IsNot Nothing Then
                _jobName = o.GetWorkingDirectory()

                ' A job stored as Running or Paused with no processor in memory cannot really be
                ' running, so the fetched object is set to Failed before it is shown.
                If o.GetState() = JobStatus.Running OrElse o.GetState() = JobStatus.Paused Then
                    If _backupTask Is Nothing Then
                        o.SetState(JobStatus.Failed)
                    End If
                End If

                ' While the document is enabled the summary panel is left alone, so the focus
                ' change does not overwrite live progress.
                If _document.GetEnabled() = True Then
                    Exit Sub
                End If

                GetSummaryPanel().ApplyStatus(o)
            End If

        Catch ex As SQLiteException
            ' The SQLite error code is turned into readable text and appended to the general
            ' message.
            XtraMessageBox.Show(
                ResourceStrings11.GetStringResource07() & Environment.NewLine & SQLiteErrorMessages.ErrorCodeText(ex.ErrorCode),
                ResourceStrings11.GetStringResource08(), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ShowRowContextMenu(ByVal sender As Object, ByVal e As PopupMenuShowingEventArgs)
        If Not e.HitInfo.InRow Then Exit Sub

        ' The clicked row is focused and selected before the menu opens, so menu commands act on
        ' the row under the cursor rather than on the previous focus.
        Dim view As GridView = TryCast(sender, GridView)
        view.FocusedRowHandle = e.HitInfo.RowHandle
        view.GridControl.Select()
        view.SelectRow(view.FocusedRowHandle)

        ' e.Point is in grid coordinates; PointToScreen converts it to where the popup must
        ' appear.
        GetFirstPopupMenu().ShowPopup(GetMainBarManager(), view.GridControl.PointToScreen(e.Point))
    End Sub

    Private Sub SetCustomizationTitle(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, GridView).CustomizationForm.Text = ResourceStrings5.GetString01()
    End Sub

    Private Sub ShowRowContextMenuIfIdle(ByVal sender As Object, ByVal e As PopupMenuShowingEventArgs)
        ' Same row handling as ShowRowContextMenu, but with the second menu and only when no
        ' processor exists or it is not Started; during a run, right-clicks show nothing.
        If _backupTask Is Nothing OrElse _backupTask.GetState() <> ControllerState.Started Then
            If Not e.HitInfo.InRow Then Exit Sub

            Dim view As GridView = TryCast(sender, GridView)
            view.FocusedRowHandle = e.HitInfo.RowHandle
            view.GridControl.Select()
            view.SelectRow(view.FocusedRowHandle)

            GetSecondPopupMenu().ShowPopup(GetMainBarManager(), view.GridControl.PointToScreen(e.Point))
        End If
    End Sub

    Private Sub SetCustomizationCaption(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, GridView).CustomizationForm.Text = ResourceStrings5.GetString01()
    End Sub

    Private Sub CopyGridSelection(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        GetMainGridView().CopyToClipboard()
    End Sub

    Private Sub UpdateOpenFolderState(ByVal sender As Object, ByVal e As CancelEventArgs)
        GetNinthButtonItem().Enabled = IO.Directory.Exists(_jobName)
    End Sub

    Private Sub MoveJobDown(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim entry As JobListEntry = GetFocusedJob()
        ' Moves the focused entry one place down. With [a,b,c] and a focused, i = 0; removing a
        ' gives [b,c], and inserting at 1 gives [b,a,c]. Focus follows to index 1. The last entry
        ' is left as is.
        Dim i As Integer = _jobEntries.IndexOf(entry)
        If i = _jobEntries.Count - 1 Then Exit Sub

        _jobEntries.Remove(entry)
        _jobEntries.Insert(i + 1, entry)
        FocusRow(i + 1)
        DeleteSelectedJobs()
    End Sub

    Private Sub MoveJobToEnd(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim entry As JobListEntry = GetFocusedJob()
        ' Moves the focused entry to the end of the list, e.g. [a,b,c] with a focused becomes
        ' [b,c,a] and focus goes to index 2; an entry already last is left alone.
        If _jobEntries.IndexOf(entry) = _jobEntries.Count - 1 Then Exit Sub

        _jobEntries.Remove(entry)
        _jobEntries.Add(entry)
        FocusRow(_jobEntries.Count - 1)
        DeleteSelectedJobs()
    End Sub

    Private Sub ExportJobsToCsv(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            Using dialog As New SaveFileDialog()
                dialog.Reset()
                dialog.Filter = ResourceStrings8.GetDetailText()
                dialog.InitialDirectory = _jobName
                dialog.OverwritePrompt = True

                If dialog.ShowDialog() = DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' Writes the log entries in _logEntries, not the job grid, to the chosen file.
                    LogExporter.ExportLog(_logEntries, dialog.FileName)
                End If
            End Using
        Catch ex As Exception
            ' The cursor is reset before the message box so the error is not shown under a wait
            ' cursor; Finally resets it again on the success path.
            Cursor.Current = Cursors.Default
            XtraMessageBox.Show(ex.Message, ResourceStrings11.GetStringResource30(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub ExportJobsToExcel(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            Using dialog As New SaveFileDialog()
                dialog.Reset()
                dialog.Filter = ResourceStrings8.GetPrimaryText()
                dialog.InitialDirectory = _jobName
                dialog.OverwritePrompt = True

                If dialog.ShowDialog() = DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' Writes the main grid's current contents to the chosen workbook file.
                    GetMainGrid().ExportToXlsx(dialog.FileName)
                End If
            End Using
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            XtraMessageBox.Show(ex.Message, ResourceStrings11.GetStringResource25(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub SelectAllRows(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        GetMainGridView().SelectAll()
    End Sub

    Private Sub UpdateElapsedTime(ByVal sender As Object, ByVal e As EventArgs)
        Dim totalItemCount As Double
        Dim ts As TimeSpan
        Dim totalRemaining As Double

        totalItemCount = _currentBytes
        ts = _elapsedTimer.Elapsed
        ' Rate is amount per elapsed minute, e.g. 50 done after 2 minutes gives 25.
        GetSummaryPanel().SetRightLowerAmount(
            CLng(totalItemCount / ts.TotalMinutes))

        ' Remaining time scales elapsed time by the ratio still to do; e.g. 2 minutes, size 200,
        ' 50 done gives 2*(200-50)/50 = 6 minutes. With nothing done yet the estimate stays 0.
        If _currentBytes > 0 Then
            ts = _elapsedTimer.Elapsed
            totalRemaining = (ts.TotalMinutes *
                        (_backupTask.GetCurrentItem().GetFileSize() - _currentBytes)) /
                       _currentBytes
        End If

        Dim estimatedRunningTime As TimeSpan =
                TimeSpan.FromMinutes(totalRemaining)

        GetSummaryPanel().SetRightValueDuration(
            estimatedRunningTime)
    End Sub

    Private Sub AddJobClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        AddNewJob()
    End Sub

    Private Sub RequestClose(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        HandleRunAction()
    End Sub

    Private Sub DeleteJobClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        DeleteSelectedJob()
    End Sub

    Private Sub RefreshFromMenu(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        EditSelectedJob()
    End Sub

    Private Sub OpenLogFolder(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        ExplorerLauncher.StartProcess(MessageLabels.GetLabelOne())
    End Sub

    Private Sub ShowOptions(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        ConfirmClose()
    End Sub

    Private Sub ShowStatistics(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        PauseRun()
    End Sub

    Private Sub UpdateFolderButtonState(ByVal sender As Object, ByVal e As EventArgs)
        GetNinthButtonItem().Enabled = IO.Directory.Exists(_jobName)
    End Sub

    Private Sub ClearJobViewClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        DoNothing()
    End Sub

    Private Sub OpenWorkFolder(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        ExplorerLauncher.OpenDirectory(_jobName)
    End Sub

    Private Sub ShowAboutDialog(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Using settingsForm As New BlockSizeSettingsForm()
            settingsForm.ShowDialog()
        End Using
    End Sub

    Private Sub ShowHelp(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        ConfirmRunJobs()
    End Sub

    Private Sub CheckForUpdates(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        RetryJob()
    End Sub

    Private Sub OpenRecentFile(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        ' Recent-file menu items are looked up by caption, so the caption is the key into
        ' _fileStore.
        Dim fileName As String = _fileStore.GetRecentValueFor(e.Item.Caption)
        If File.Exists(fileName) = False Then
            Dim result As DialogResult =
                    XtraMessageBox.Show(
                        String.Format(ResourceStrings14.GetPrimaryText(), fileName), ResourceStrings14.GetSecondaryText(),
                        MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            ' A missing file is never opened. On Yes it is dropped from the history and the menu
            ' rebuilt; on No the entry stays.
            If result <> DialogResult.Yes Then Exit Sub

            _fileStore.RemoveRecent(fileName)
            RebuildRecentMenu()
            Exit Sub
        End If

        OpenProject(fileName)
    End Sub

    Private Sub AddNewJob()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A NewJob command is sent before the setup dialog opens, even if the dialog is later
            ' cancelled.
            StreamSender.SendPayload(AppCommand.NewJob)

            Using setupForm As New DeviceSetupForm()
                Dim j As New JobContext()
                setupForm.SetSettingsModel(j)

                If setupForm.ShowDialog() = DialogResult.OK Then
                    Try
                        _database.Insert(j)
                        ' After the insert the job's Duration is set from the store's GetPosition,
                        ' and that value then appears in the log message and in the new grid row.
                        j.SetDuration(_database.GetPosition())
                        ' False keeps the new job's state as set in the dialog rather than turning
                        ' Running or Paused into Failed.
                        AddJobEntry(j, False)
                        LogMessage(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString091(), j.GetDuration()), False)

                    Catch exS As SQLiteException
                        Me.Cursor = Cursors.Default
                        XtraMessageBox.Show(
                            ResourceStrings11.GetStringResource01() & Environment.NewLine & SQLiteErrorMessages.ErrorCodeText(exS.ErrorCode),
                            ResourceStrings11.GetStringResource02(), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Try
                End If
            End Using
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' Runs even when the dialog was cancelled, so focus moves to the last row whenever any job
        ' exists.
        If HasJobs() = True Then
            GetSecondGrid().Select()
            SelectJob(_jobEntries.Count - 1)
        End If
    End Sub

    Private Sub AddJobs(items As List(Of JobContext), status As Boolean)
        For Each i As JobContext In items
            AddJobEntry(i, status)
        Next
    End Sub

    Private Sub AddJobEntry(i As JobContext, status As Boolean)
        Dim entry As New JobListEntry(i.GetDuration(), i.GetLogPath(), i.GetTempPath(), i.GetHostName(), i.GetState(),
                                      i.GetPriority())

        If status = True Then
            ' With status True, jobs saved as Running or Paused are shown as Failed; only the grid
            ' entry changes, not the JobContext.
            If i.GetState() = JobStatus.Running OrElse i.GetState() = JobStatus.Paused Then _
                entry.Status = JobStatus.Failed
        End If

        _jobEntries.Add(entry)
    End Sub

    Private Sub LogMessage(ByVal severity As LogLevel,
                           ByVal shortString As String,
                           ByVal persistent As Boolean)
        ' Persistent text goes to one place only: the in-memory builder when no processor exists,
        ' otherwise the current item's file.
        If persistent = True Then
            If _backupTask Is Nothing Then
                _logBuilder.AppendLine(LogWriter3.FormatLine(shortString))
            ElseIf _backupTask IsNot Nothing Then
                If _backupTask.GetCurrentItem() IsNot Nothing Then
                    Try
                        ' A failed file write is swallowed, so logging cannot break the running
                        ' job.
                        _backupTask.GetCurrentItem().WriteTextToFile(shortString)
                    Catch
                    End Try
                End If
            End If
        End If

        ' Every message, persistent or not, is added to the on-screen log.
        _logEntries.Add(New LogEntry(severity.ToString(), shortString))
    End Sub

    Private Sub CloseForm()
        Me.Close()
    End Sub

    Private Sub CreateDatabase()
        Dim filePath As String = String.Empty

        Dim dialog As New SaveFileDialog()
        Try
            dialog.Reset()
            dialog.Filter = MessageBuilder.FormatLabel()
            dialog.InitialDirectory = SingletonBase(Of UserSettings).Instance.GetExportFolder()
            ' The suggested file name is a timestamp inside the last folder used for export.
            dialog.FileName = TimestampProvider.GetCurrentTimestamp()
            dialog.OverwritePrompt = True

            Try
                If dialog.ShowDialog() = DialogResult.OK Then
                    filePath = dialog.FileName
                    If File.Exists(filePath) = True Then
                        ' Opening with FileMode.Truncate and closing at once empties an existing
                        ' file, so the new store starts on a zero-length file.
                        Using fs As New FileStream(filePath, FileMode.Truncate, FileAccess.Write)
                        End Using
                    End If

                    If _document IsNot Nothing Then
                        ClearLog()
                    End If
                Else
                    ' Cancelling the dialog leaves the current database and document untouched.
                    Exit Sub
                End If
            Catch exP As PathTooLongException
                XtraMessageBox.Show(exP.Message, ResourceStrings11.GetStringResource28(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Catch exA As Exception
                XtraMessageBox.Show(exA.Message, ResourceStrings11.GetStringResource28(), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Finally
            ' The dialog is disposed in Finally because the Exit Sub paths above leave through it
            ' too.
            dialog.Dispose()
        End Try

        Try
            ' The old store is disposed before the new one is opened. If opening fails, _database
            ' becomes Nothing and no store remains open, while _document still points at the old
            ' file.
            _database?.Dispose()
            _database = New SqliteStore(filePath)
            _database.SetVersion(My.Application.Info.Version.ToString())
            _database.ReadWriteSettings()
        Catch exS As SQLiteException
            XtraMessageBox.Show(
                SQLiteErrorMessages.ErrorCodeText(exS.ErrorCode), ResourceStrings11.GetStringResource28(), MessageBoxButtons.OK, MessageBoxIcon.Error)
            _database = Nothing
            Exit Sub
        End Try

        ' Document, export folder, title, log, recent list and job view are switched only after
        ' the store opened without error.
        _document = New SourceFile(filePath)
        SingletonBase(Of UserSettings).Instance.SetExportFolder(Path.GetDirectoryName(filePath))

        SetTitle(String.Format(ResourceStrings5.GetString11(), AppInfo.GetVersionText(),
                               _document.GetFileStem(), _dbVersion))
        LogMessage(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString096(), _document.GetFileStem()), True)
        _fileStore.AddRecent(filePath)
        RebuildRecentMenu()
        ' The job view is refreshed from position 0 of the new database, and the completed state
        ' is reset.
        RefreshJobs(0)
        SetCompletedState(False)
    End Sub

    Private Sub DeleteSelectedJob()
        Dim j As JobListEntry = GetFocusedJob()

        ' ButtonsAlignment is set through the type, so right-aligned buttons also apply to message
        ' boxes shown later.
        XtraMessageBox.ButtonsAlignment = HorizontalAlignment.Right
        ' Button2 makes No the default, so pressing Enter does not delete.
        Dim result As DialogResult =
                XtraMessageBox.Show(
                    String.Format(ResourceStrings11.GetStringResource43(), j.Address), ResourceStrings11.GetStringResource44(), MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If result = DialogResult.Yes Then
            ' The success message is logged only when TryDeleteJob reports True; it is not
            ' persisted.
            If TryDeleteJob(j.Address) = True Then _
                LogMessage(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString095(), j.Address), False)
        End If
    End Sub

    ''' <summary>
    ''' Empty handler target; the menu command wired to ClearJobViewClick has no effect.
    ''' </summary>
    Private Sub DoNothing()

    End Sub

End Class
