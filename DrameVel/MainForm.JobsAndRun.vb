' Drives the job list and the run lifecycle of the main form. Job rows shown in the second grid
' come from _database and are edited, deleted and refocused through it. A run is prepared by
' validating sources and building an ItemProcessor in _backupTask. Its progress callbacks then
' feed the status panel, progress bar and taskbar, and the Start, Pause and Resume paths persist
' each state change with _database.UpdateStatus before refreshing the list. Every database write
' catches SQLiteException, shows a localized message and returns early; the run-state paths also
' cancel and suspend the task.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Text
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Patterns
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DrameVel.Import

Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Returns False and leaves the list untouched when the delete fails. On success it reloads the
    ''' list and, if any rows remain, focuses the first one, so the caller never keeps focus on a
    ''' row that no longer exists.
    ''' </summary>
    Private Function TryDeleteJob(jobId As Long) As Boolean
        Try
            _database.Delete(jobId)
        Catch e As SQLiteException
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(ResourceStrings11.GetStringResource03(), SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource04(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            Return False
        End Try
        RefreshJobs()
        If HasJobs() Then
            FocusRow(0)
        End If
        Return True
    End Function


    ''' <summary>
    ''' Loads the job fresh from the database instead of using the grid row, then opens
    ''' DeviceSetupForm with the given template and filter text. Changes are saved only when the
    ''' dialog returns OK and it also reports confirmation.
    ''' </summary>
    Private Sub ShowJobEditor(jobId As Long, template As ErrorKind2, mode As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The focused row's index is captured before the dialog opens so the refresh after
            ' saving can put focus back on the same position.
            Dim entry As JobListEntry = GetFocusedJob()
            Dim pos As Integer = _jobEntries.IndexOf(entry)
            Dim job As JobContext
            Try
                job = _database.Find(jobId)
            Catch e As SQLiteException
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(ResourceStrings11.GetStringResource05(), SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource06(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Return
            End Try
            ' A job id with no database record shows an error with the id and resets the list to
            ' the first row, since the focused row no longer matches stored data.
            If Not (job Is Nothing) Then
                Using dlgJobEditor As DeviceSetupForm = New DeviceSetupForm()
                    dlgJobEditor.SetSettingsModel(job)
                    dlgJobEditor.SetSourceKind(template)
                    dlgJobEditor.SetFilterText(mode)
                    If dlgJobEditor.ShowDialog() = DialogResult.OK AndAlso dlgJobEditor.GetIsConfirmed() Then
                        Try
                            _database.Update(job)
                        Catch e As SQLiteException
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(ResourceStrings11.GetStringResource13(), SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource14(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                            Return
                        End Try
                        ' Only runs after a successful update; a failed update returns before the
                        ' list is refreshed.
                        RefreshJobs(pos)
                    End If
                End Using
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(ResourceStrings11.GetStringResource26(), jobId), ResourceStrings11.GetStringResource27(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                RefreshJobs(0)
            End If
        Finally
            ' Runs on every exit, including the early returns after a lookup or update error, so
            ' the wait cursor never sticks.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Editing is allowed only while the document reports itself as not enabled, and only when a
    ''' row is focused. The row's status is mapped to an ErrorKind2 template, and the document label
    ''' is passed as the editor's filter text.
    ''' </summary>
    Private Sub EditSelectedJob()
        If Not _document.GetEnabled() Then
            Dim entry As JobListEntry = GetFocusedJob()
            If Not (entry Is Nothing) Then
                Dim template As ErrorKind2 = StatusMapper.MapJobStatus(entry.Status)
                ShowJobEditor(entry.Address, template, _document.GetLabel())
            End If
        End If
    End Sub


    Private Function GetFocusedJob() As JobListEntry
        ' DirectCast returns Nothing when no row is focused, which callers test for. A row of
        ' another type would throw here.
        Return DirectCast(GetSecondGridView().GetFocusedRow(), JobListEntry)
    End Function

    ''' <summary>
    ''' Scans _jobEntries for the first entry whose Address equals jobId and returns its Priority.
    ''' When nothing matches it returns 0.
    ''' </summary>
    Private Function GetJobPriority(jobId As Long) As Integer
        For Each entry As JobListEntry In _jobEntries
            If entry.Address = jobId Then
                Dim priority = entry.Priority
                Return priority
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The value from GetJobPriority is used directly as the row handle to focus. The status panel
    ''' is updated from the freshly loaded job only when a task exists and is not paused, so a
    ''' paused run keeps its frozen figures.
    ''' </summary>
    Private Sub SelectJob(jobId As Long)
        Dim pos = GetJobPriority(jobId)
        FocusRow(pos)
        Dim job = _database.Find(jobId)
        If (_backupTask IsNot Nothing) Then

            If (_backupTask.GetState() <> ControllerState.Paused) Then
                GetStatusPanel().ApplyStatus(job)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the focused handle before selecting the row; both are needed for the highlight and the
    ''' scroll annotation to show the same row.
    ''' </summary>
    Private Sub FocusRow(position As Integer)
        GetSecondGridView().FocusedRowHandle = position
        GetSecondGridView().SelectRow(position)
    End Sub


    ''' <summary>
    ''' Read-only, single-select setup for the job grid. BeginUpdate and EndUpdate sit in
    ''' Try/Finally so the grid resumes painting even if a setter throws.
    ''' </summary>
    Private Sub ConfigureGridOptions()
        Try
            GetSecondGrid().BeginUpdate()
            GetSecondGridView().FocusRectStyle = DrawFocusRectStyle.None
            GetSecondGridView().OptionsBehavior.Editable = False
            GetSecondGridView().OptionsCustomization.UseAdvancedCustomizationForm = DefaultBoolean.True
            GetSecondGridView().OptionsFilter.ColumnFilterPopupMode = ColumnFilterPopupMode.Excel
            GetSecondGridView().OptionsFilter.DefaultFilterEditorView = FilterEditorViewMode.VisualAndText
            GetSecondGridView().OptionsFilter.FilterEditorUseMenuForOperandsAndOperators = False
            GetSecondGridView().OptionsScrollAnnotations.ShowFocusedRow = DefaultBoolean.True
            GetSecondGridView().OptionsScrollAnnotations.ShowSelectedRows = DefaultBoolean.True
            GetSecondGridView().OptionsSelection.EnableAppearanceFocusedCell = False
            GetSecondGridView().OptionsSelection.EnableAppearanceFocusedRow = True
            GetSecondGridView().OptionsSelection.EnableAppearanceHotTrackedRow = DefaultBoolean.True
            GetSecondGridView().OptionsSelection.InvertSelection = False
            ' Single selection keeps GetFocusedJob and the selected row in step, because editing
            ' and selecting work on one job at a time.
            GetSecondGridView().OptionsSelection.MultiSelect = False
            GetSecondGridView().OptionsView.EnableAppearanceEvenRow = False
            GetSecondGridView().OptionsView.FilterCriteriaDisplayStyle = FilterCriteriaDisplayStyle.Visual
            GetSecondGridView().OptionsView.ShowGroupPanel = False
            GetSecondGridView().OptionsView.ShowHorizontalLines = DefaultBoolean.False
            GetSecondGridView().OptionsView.ShowIndicator = False
            GetSecondGridView().OptionsView.ShowVerticalLines = DefaultBoolean.False
        Finally
            GetSecondGrid().EndUpdate()
        End Try
    End Sub


    ''' <summary>
    ''' Same visual setup as the job grid but with multi-select enabled. The status combo is
    ''' initialized before the update batch, outside the Try/Finally.
    ''' </summary>
    Private Sub ConfigureMultiSelectGrid()
        InitializeStatusCombo()
        Try
            GetMainGrid().BeginUpdate()
            GetMainGridView().OptionsBehavior.Editable = False
            GetMainGridView().FocusRectStyle = DrawFocusRectStyle.None
            GetMainGridView().OptionsCustomization.UseAdvancedCustomizationForm = DefaultBoolean.True
            GetMainGridView().OptionsFilter.DefaultFilterEditorView = FilterEditorViewMode.VisualAndText
            GetMainGridView().OptionsFilter.FilterEditorUseMenuForOperandsAndOperators = False
            GetMainGridView().OptionsFilter.ColumnFilterPopupMode = ColumnFilterPopupMode.Excel
            GetMainGridView().OptionsScrollAnnotations.ShowFocusedRow = DefaultBoolean.True
            GetMainGridView().OptionsScrollAnnotations.ShowSelectedRows = DefaultBoolean.True
            ' Multi-select is the one behavioural difference from ConfigureGridOptions.
            GetMainGridView().OptionsSelection.MultiSelect = True
            GetMainGridView().OptionsSelection.InvertSelection = False
            GetMainGridView().OptionsSelection.EnableAppearanceFocusedRow = True
            GetMainGridView().OptionsSelection.EnableAppearanceFocusedCell = False
            GetMainGridView().OptionsSelection.EnableAppearanceHotTrackedRow = DefaultBoolean.True
            GetMainGridView().OptionsView.ShowGroupPanel = False
            GetMainGridView().OptionsView.EnableAppearanceEvenRow = False
            GetMainGridView().OptionsView.ShowHorizontalLines = DefaultBoolean.False
            GetMainGridView().OptionsView.ShowVerticalLines = DefaultBoolean.False
            GetMainGridView().OptionsView.ShowIndicator = False
            GetMainGridView().OptionsView.FilterCriteriaDisplayStyle = FilterCriteriaDisplayStyle.Visual
        Finally
            GetMainGrid().EndUpdate()
        End Try
    End Sub


    ''' <summary>
    ''' Order matters: both grids are configured before ResetJobList fills them, and permissions are
    ''' applied before the recent menu is rebuilt. ProcessQueueItem receives the fully initialized
    ''' form last.
    ''' </summary>
    Private Sub InitializeForm()
        GetMainBarManager().AllowCustomization = False
        GetMainBarManager().AllowQuickCustomization = False
        GetMainLayoutControl().AllowCustomization = False

        ' Each skin or palette change stores the active SVG palette name in the user settings
        ' singleton, so the choice is saved without a separate save step.
        AddHandler UserLookAndFeel.Default.StyleChanged,
            Sub()
                SingletonBase(Of UserSettings).Instance.SetProfileName(UserLookAndFeel.Default.ActiveSvgPaletteName)
            End Sub

        ConfigureGridOptions()
        ConfigureMultiSelectGrid()
        ApplyPermissions()
        ClearLog()
        ResetJobList()
        RebuildRecentMenu()
        ProcessFileUtilities.ProcessQueueItem(Me)

    End Sub

    ''' <summary>
    ''' Both status values start at the current item's file size. The item's retry count is kept in
    ''' _pausedTicks, which UpdateProgress later subtracts from.
    ''' </summary>
    Private Sub LoadRunState()
        GetStatusPanel().SetRightTopValue(_backupTask.GetCurrentItem().GetFileSize())
        GetStatusPanel().SetThirdValue(_backupTask.GetCurrentItem().GetFileSize())
        _pausedTicks = _backupTask.GetCurrentItem().GetRetryCount()
    End Sub

    ''' <summary>
    ''' Records a history entry for the finished item, then logs its source name, size, buffer
    ''' setting, source file, working directory and free space, and publishes its properties and
    ''' result entries to the form.
    ''' </summary>
    Private Sub WriteRunReport(total As Long)
        GetStatusPanel().SetRightTopValue(total)
        ' Uses the current item's GetDuration as the history key, together with its file size; the
        ' text and both numeric fields are passed empty or zero.
        _database.AddHistoryEntry(_backupTask.GetCurrentItem().GetDuration(), _backupTask.GetCurrentItem().GetFileSize(), String.Empty, 0, 0)
        LogMessage(LogLevel.OK, ResourceStrings12.LocalizedString120(), False)
        LogMessage(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString122(), SourceNames.GetSourceName(_backupTask.GetCurrentItem().GetSourceType())), True)
        LogMessage(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString121(), _backupTask.GetCurrentItem().GetFileSize().ToFormattedString()), True)
        PublishValues(_backupTask.GetCurrentItem().GetProperties())
        PublishItems(_backupTask.GetCurrentItem().GetResultEntries())
        LogMessage(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString003(), SingletonBase(Of UserSettings).Instance.GetBufferSize()), False)
        LogMessage(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString007(), _backupTask.GetCurrentItem().GetSourceFileName()), True)
        LogMessage(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString063(), _backupTask.GetCurrentItem().GetWorkingDirectory()), True)
        ' 524288000 bytes is 500 × 1024 × 1024, i.e. 500 MiB. Below that the free-space line is
        ' logged as a warning and the method returns; otherwise the same message is logged as
        ' info.
        If _backupTask.GetCurrentItem().GetFreeSpace() < 524288000L Then
            LogMessage(LogLevel.Warning, String.Format(ResourceStrings12.LocalizedString062(), _backupTask.GetCurrentItem().GetFreeSpace().ToFormattedString()), True)
            Return
        End If
        LogMessage(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString062(), _backupTask.GetCurrentItem().GetFreeSpace().ToFormattedString()), True)
    End Sub

    ''' <summary>
    ''' The session is closed before the state changes, so the Paused status written to the database
    ''' follows the end of work.
    ''' </summary>
    Private Sub PauseRun()
        CloseSession()
        Try
            _backupTask.GetCurrentItem().SetState(JobStatus.Paused)
            _database.UpdateStatus(_backupTask.GetCurrentItem().GetDuration(), _backupTask.GetCurrentItem().GetState())
        Catch e As SQLiteException
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(ResourceStrings11.GetStringResource18(), Environment.NewLine, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource19(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

            ' On a failed status write the task is cancelled and suspended, so it cannot keep
            ' running under a state the database never recorded.
            If _backupTask IsNot Nothing Then
                _backupTask.Cancel()
                _backupTask.Suspend()

            End If
            Return
        End Try
        ' Refreshes the list using the same GetDuration value that keyed the status update, then
        ' logs the pause.
        RefreshJobs(_backupTask.GetCurrentItem().GetDuration())
        LogMessage(LogLevel.Info, ResourceStrings12.LocalizedString111(), False)
    End Sub

    ''' <summary>
    ''' Stops the timers and does nothing else; HandleRunAction calls it before any prompt so the
    ''' clocks stop while the user decides.
    ''' </summary>
    Private Sub ReloadJobs()
        HaltTimers()
    End Sub

    ''' <summary>
    ''' Progress callback given to ItemProcessor. The bar and taskbar always take position;
    ''' applyTotal then chooses which status fields receive total and progress.
    ''' </summary>
    Private Sub UpdateProgress(applyTotal As Boolean, position As Integer, total As Long, progress As Long)
        GetProgressBar().Position = position
        GetTaskbarHelper().ProgressCurrentValue = position
        ' Total mode records total as the current byte count and returns before the
        ' remaining-value calculation.
        If applyTotal Then
            _currentBytes = total
            GetStatusPanel().SetThirdValue(total)
            GetStatusPanel().SetTotalCount(progress)
            Return
        End If
        _elapsedTicks = total
        ' Remaining is _pausedTicks minus total minus one. For example, with _pausedTicks = 10 and
        ' total = 3 the result is 10 − (3 + 1) = 6.
        _remainingBytes = _pausedTicks - (total + 1L)
        GetStatusPanel().SetLowerAmount(_remainingBytes)
        GetStatusPanel().SetMiddleAmount(progress)
    End Sub

    ''' <summary>
    ''' Handles the run action button. It first stops the timers, clears the failed state and
    ''' resumes the task, then asks the user what to do. The question depends on the document kind,
    ''' and for images also on whether the current item's retry count is zero.
    ''' </summary>
    Private Sub HandleRunAction()
        ReloadJobs()
        SetFailedState(False)
        _backupTask?.Resume()
        Dim answer As DialogResult
        Select Case _document.GetKind()
            Case FileKind.Image
                ' A zero retry count uses the exit prompt, like volumes. Yes suspends the task. No
                ' closes a paused session or suspends a running one. Any other answer does nothing
                ' further.
                If _backupTask.GetCurrentItem().GetRetryCount() = 0 Then
                    Select Case ConfirmExit()
                        Case DialogResult.Yes
                            _backupTask?.Suspend()
                        Case DialogResult.No
                            Select Case _backupTask.GetCurrentItem().GetState()
                                Case JobStatus.Paused
                                    CloseSession()
                                Case JobStatus.Running
                                    SuspendSession()
                            End Select
                    End Select
                    Return
                End If
                ' Otherwise the save prompt applies. Yes suspends the session and stops the task.
                ' No only suspends the task. Cancel closes a paused session or suspends a running
                ' one.
                answer = ConfirmSaveChanges()
                Select Case answer
                    Case DialogResult.Yes
                        SuspendSession()
                        _backupTask?.Stop()
                    Case DialogResult.No
                        _backupTask?.Suspend()
                    Case DialogResult.Cancel
                        Select Case _backupTask.GetCurrentItem().GetState()
                            Case JobStatus.Paused
                                CloseSession()
                            Case JobStatus.Running
                                SuspendSession()
                        End Select
                End Select
            ' Volumes always get the exit prompt with the same answer handling as images with a
            ' zero retry count. Other document kinds return without any prompt.
            Case FileKind.Volume
                Select Case ConfirmExit()
                    Case DialogResult.Yes
                        _backupTask?.Suspend()
                    Case DialogResult.No
                        Select Case _backupTask.GetCurrentItem().GetState()
                            Case JobStatus.Paused
                                CloseSession()
                            Case JobStatus.Running
                                SuspendSession()
                        End Select
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Marks the current item Running and persists it. On failure it cancels and suspends the task,
    ''' as PauseRun does. On success it refreshes the list, logs the start and then calls
    ''' SuspendSession.
    ''' </summary>
    Private Sub StartRun()
        Try
            _backupTask.GetCurrentItem().SetState(JobStatus.Running)
            _database.UpdateStatus(_backupTask.GetCurrentItem().GetDuration(), _backupTask.GetCurrentItem().GetState())
        Catch e As SQLiteException
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(ResourceStrings11.GetStringResource18(), Environment.NewLine, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource19(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            If _backupTask IsNot Nothing Then
                _backupTask.Cancel()
                _backupTask.Suspend()
            End If
            Return
        End Try
        RefreshJobs(_backupTask.GetCurrentItem().GetDuration())
        LogMessage(LogLevel.OK, ResourceStrings12.LocalizedString112(), False)
        SuspendSession()
    End Sub

    ''' <summary>
    ''' The elapsed stopwatch resumes only if one exists. Local documents start the clock timer and
    ''' remote ones the session timer; any other owner starts neither.
    ''' </summary>
    Private Sub StartTimers()
        _elapsedTimer?.Start()
        Select Case _document.GetOwner()
            Case FileOwner.Local
                GetClockTimer().Start()
            Case FileOwner.Remote
                GetSessionTimer().Start()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only when DeleteSelectedJobs returns True. It clears the document label, validates
    ''' every source, and on success builds a new ItemProcessor loaded from the database.
    ''' </summary>
    Private Sub PrepareRun()
        If DeleteSelectedJobs() Then
            Me.Cursor = Cursors.WaitCursor
            LogMessage(LogLevel.Info, ResourceStrings12.LocalizedString072(), False)
            _document.SetLabel(String.Empty)
            Dim validator As SourceValidator = New SourceValidator(_database)
            ' A failed validation puts its message in the document label and logs the message and
            ' detail before branching on the failure kind.
            If Not validator.ValidateAll() Then
                _document.SetLabel(validator.GetErrorMessage())
                LogMessage(LogLevel.Error, validator.GetErrorMessage(), True)
                LogMessage(LogLevel.Warning, validator.GetErrorDetail(), True)
                Select Case validator.GetStatus()
                    ' Output and Input failures mark the offending source with the matching error
                    ' status, refresh the list on it and open the error prompt. A failed status
                    ' write returns before the prompt.
                    Case ErrorKind2.Output
                        Me.Cursor = Cursors.Default
                        Try
                            _database.UpdateStatus(validator.GetCurrentSource().GetDuration(), JobStatus.OutputError)
                        Catch e As SQLiteException
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(ResourceStrings11.GetStringResource18(), Environment.NewLine, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource19(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            LogMessage(LogLevel.Error, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode), True)
                            Return
                        End Try
                        RefreshJobs(validator.GetCurrentSource().GetDuration())
                        ShowErrorPrompt(validator.GetCurrentSource().GetDuration(), ErrorKind2.Output, validator.GetErrorDetail(), validator.GetErrorMessage())
                        validator = Nothing
                        Return
                    Case ErrorKind2.Input
                        Me.Cursor = Cursors.Default
                        Try
                            _database.UpdateStatus(validator.GetCurrentSource().GetDuration(), JobStatus.InputError)
                        Catch e As SQLiteException
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(ResourceStrings11.GetStringResource18(), Environment.NewLine, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource19(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            LogMessage(LogLevel.Error, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode), True)
                            Return
                        End Try
                        RefreshJobs(validator.GetCurrentSource().GetDuration())
                        ShowErrorPrompt(validator.GetCurrentSource().GetDuration(), ErrorKind2.Input, validator.GetErrorDetail(), validator.GetErrorMessage())
                        validator = Nothing
                        Return
                    ' Other failures only show a message box and log; no job status is changed.
                    ' Statuses without a case here fall through and the run is still prepared.
                    Case ErrorKind2.Other
                        Me.Cursor = Cursors.Default
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(validator.GetErrorDetail(), Environment.NewLine, validator.GetErrorMessage()), ResourceStrings11.GetStringResource19(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                        LogMessage(LogLevel.Error, validator.GetErrorMessage(), True)
                        Return
                End Select
            End If
            LogMessage(LogLevel.OK, ResourceStrings12.LocalizedString099(), False)
            Me.Cursor = Cursors.Default
            ' The processor reports messages to HandleJobEvent and progress to UpdateProgress.
            _backupTask = New ItemProcessor(New EventSourceBase.MessageHandler(AddressOf HandleJobEvent), New EventSourceBase.StateChangedHandler(AddressOf UpdateProgress))
            ' The buffer-size setting is multiplied by 512 before loading. For example, a setting
            ' of 128 gives 65536.
            _backupTask.Load(_database, SingletonBase(Of UserSettings).Instance.GetBufferSize() * 512, SingletonBase(Of UserSettings).Instance.GetMode())
            If _backupTask IsNot Nothing Then
                ' The current item's working directory becomes _jobName, and the form switches to
                ' its paused state, waiting for the user to start.
                _jobName = _backupTask.GetCurrentItem().GetWorkingDirectory()
                SetPausedState()
                Return
            End If
            HasJobs()
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh stopwatch, so elapsed time restarts from zero, and starts the session timer.
    ''' StartRefreshTimer does the same but starts the clock timer.
    ''' </summary>
    Private Sub StartElapsedTimer()
        _elapsedTimer = New Stopwatch()
        _elapsedTimer.Start()
        GetSessionTimer().Start()
    End Sub

    ''' <summary>
    ''' The log buffer is written to the item's report file before the note is logged, so the report
    ''' holds the log as it stood before this note.
    ''' </summary>
    Private Sub ResumeRunWithNote(note As String)
        _backupTask.GetCurrentItem().WriteReportFile(_logBuilder.ToString())
        LogMessage(LogLevel.Info, note, True)
        Try
            ' Persists Running for the current item. On failure it cancels and suspends the task,
            ' as StartRun does.
            _backupTask.GetCurrentItem().SetState(JobStatus.Running)
            _database.UpdateStatus(_backupTask.GetCurrentItem().GetDuration(), _backupTask.GetCurrentItem().GetState())
        Catch e As SQLiteException
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(ResourceStrings11.GetStringResource18(), Environment.NewLine, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode)), ResourceStrings11.GetStringResource19(), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            If _backupTask IsNot Nothing Then
                _backupTask.Cancel()
                _backupTask.Suspend()
            End If
            Return
        End Try
        RefreshJobs(_backupTask.GetCurrentItem().GetDuration())
        ' Status amounts are cleared only after the status write and list refresh succeed.
        GetStatusPanel().ResetAmounts()
    End Sub

    ''' <summary>
    ''' Restarts elapsed time from zero with a new stopwatch and starts the clock timer instead of
    ''' the session timer.
    ''' </summary>
    Private Sub StartRefreshTimer()
        _elapsedTimer = New Stopwatch()
        _elapsedTimer.Start()
        GetClockTimer().Start()
    End Sub


End Class
