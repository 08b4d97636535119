Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub SetTitle(title As String)
        Me.Text = title
    End Sub

    Private Function HasJobs() As Boolean
        Return _jobEntries.Count > 0
    End Function

    ''' <summary>
    ''' Empties the log grid and the log kept for the report of the next run.
    ''' </summary>
    Private Sub ClearLog()
        _logEntries.Clear()
        _logBuilder = New System.Text.StringBuilder()
    End Sub

    ''' <summary>
    ''' One item per recent case file, newest first; its caption is the shortened path that
    ''' OpenRecentFile looks up.
    ''' </summary>
    Private Sub RebuildRecentMenu()
        GetBarSubItem().LinksPersistInfo.Clear()
        For position As Integer = 0 To _fileStore.GetDisplayCount() - 1
            Dim recentItem As New DevExpress.XtraBars.BarButtonItem() With {.Caption = _fileStore.GetDisplayValue(position)}
            AddHandler recentItem.ItemClick, AddressOf OpenRecentFile
            GetBarSubItem().LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(recentItem))
        Next
    End Sub

    ''' <summary>
    ''' Opens an existing case file: the store must hold the case tables, then its jobs fill the list.
    ''' </summary>
    Friend Sub OpenProject(fileName As String)
        Dim store As New SqliteStore(fileName)
        Try
            ' Close opens the store's connection.
            store.Close()
            If Not store.HasData() Then
                store.Dispose()
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("{0} is not a case file.", fileName), ResourceStrings11.GetStringResource28(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
        Catch exS As SQLiteException
            store.Dispose()
            DevExpress.XtraEditors.XtraMessageBox.Show(SQLiteErrorMessages.ErrorCodeText(exS.ErrorCode), ResourceStrings11.GetStringResource28(), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        If _document IsNot Nothing Then
            ClearLog()
        End If
        _database?.Dispose()
        _database = store
        _dbVersion = _database.GetVersion()
        _document = New SourceFile(fileName)
        RENLAVO.Utilities.Patterns.SingletonBase(Of UserSettings).Instance.SetExportFolder(IO.Path.GetDirectoryName(fileName))

        SetTitle(String.Format(ResourceStrings5.GetString11(), AppInfo.GetVersionText(), _document.GetFileStem(), _dbVersion))
        LogMessage(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString097(), _document.GetFileStem()), True)
        _fileStore.AddRecent(fileName)
        RebuildRecentMenu()
        RefreshJobs(0)
        SetCompletedState(False)
    End Sub

    ''' <summary>
    ''' Reloads the list from the case file. While a run goes on, its jobs keep the state they show.
    ''' </summary>
    Private Sub RefreshJobs()
        _jobEntries.Clear()
        AddJobs(_database.GetAll(), _backupTask Is Nothing)
    End Sub

    ''' <summary>
    ''' Reloads the list and focuses the row at the given position.
    ''' </summary>
    Private Sub RefreshJobs(position As Integer)
        RefreshJobs()
        FocusRow(position)
    End Sub

    ''' <summary>
    ''' Reloads the list and selects the job with the given id.
    ''' </summary>
    Private Sub RefreshJobs(jobId As Long)
        RefreshJobs()
        SelectJob(jobId)
    End Sub

    ''' <summary>
    ''' The run command: a paused run goes on, otherwise the queue starts.
    ''' </summary>
    Private Sub ConfirmRunJobs()
        If _backupTask IsNot Nothing AndAlso _backupTask.GetState() = ControllerState.Paused Then
            StartRun()
            Return
        End If
        PrepareRun()
    End Sub

    ''' <summary>
    ''' Holds the run: the worker waits and the clocks stop.
    ''' </summary>
    Private Sub CloseSession()
        _backupTask?.Resume()
        HaltTimers()
        SetFailedState(True)
    End Sub

    ''' <summary>
    ''' Lets a held run go on.
    ''' </summary>
    Private Sub SuspendSession()
        _backupTask?.Pause()
        StartTimers()
        SetPausedState()
    End Sub

    Private Sub HaltTimers()
        _elapsedTimer?.Stop()
        GetClockTimer().Stop()
        GetSessionTimer().Stop()
    End Sub

    ''' <summary>
    ''' Yes ends the run, No lets it go on.
    ''' </summary>
    Private Function ConfirmExit() As DialogResult
        Return DevExpress.XtraEditors.XtraMessageBox.Show("Stop the run?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function

    ''' <summary>
    ''' Yes stops the search and keeps the hits found so far, No ends the run, Cancel lets it go on.
    ''' </summary>
    Private Function ConfirmSaveChanges() As DialogResult
        Return DevExpress.XtraEditors.XtraMessageBox.Show("Stop the search and keep the hits found so far?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    End Function

    Private Sub ConfirmClose()
        If DevExpress.XtraEditors.XtraMessageBox.Show("Close the program?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            CloseForm()
        End If
    End Sub

    Private Sub RetryJob()
        Using updateForm As New UpdateForm()
            updateForm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' What the window may offer follows the licence flags (_powerOptions) that only the hidden code
    ''' sets; their one visible use is the dongle re-check of WndProc (Bit15). No command is limited
    ''' here.
    ''' </summary>
    Private Sub ApplyPermissions()
    End Sub

    ''' <summary>
    ''' A job whose source or output the validator refused: the user may open its editor at once.
    ''' </summary>
    Private Sub ShowErrorPrompt(jobId As Long, kind As ErrorKind2, detail As String, message As String)
        If DevExpress.XtraEditors.XtraMessageBox.Show(String.Concat(detail, Environment.NewLine, message, Environment.NewLine, Environment.NewLine, "Edit the job now?"),
                                                      ResourceStrings11.GetStringResource19(), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            ShowJobEditor(jobId, kind, message)
        End If
    End Sub

    Private Sub PublishValues(values As Dictionary(Of Integer, Object))
        For Each pair As KeyValuePair(Of Integer, Object) In values
            LogMessage(LogLevel.Info, String.Concat(pair.Key.ToString(), ": ", Convert.ToString(pair.Value)), True)
        Next
    End Sub

    Private Sub PublishItems(artifacts As List(Of BrowserArtifactType))
        For Each artifact As BrowserArtifactType In artifacts
            LogMessage(LogLevel.Info, artifact.ToString(), True)
        Next
    End Sub

    ''' <summary>
    ''' The messages of a run, on the window's thread. Each job of the queue starts, learns its size,
    ''' ends its search and ends; the queue then stops.
    ''' </summary>
    Private Sub HandleJobEvent(kind As FileKind, text As String)
        Dim job As JobContext = _backupTask?.GetCurrentItem()
        Select Case kind
            Case FileKind.ProcessStarted
                IO.Directory.CreateDirectory(job.GetWorkingDirectory())
                _jobName = job.GetWorkingDirectory()
                _document.SetEnabled(True)
                If _document.GetOwner() = FileOwner.Remote Then
                    StartElapsedTimer()
                Else
                    StartRefreshTimer()
                End If
                ResumeRunWithNote(text)
            Case FileKind.FileSize
                WriteRunReport(CLng(text))
            Case FileKind.SearchFinished
                LoadRunState()
                LogMessage(LogLevel.Info, text, True)
            Case FileKind.Completed, FileKind.Failed, FileKind.Cancelled
                Dim state As JobStatus = If(kind = FileKind.Completed, JobStatus.Completed, If(kind = FileKind.Failed, JobStatus.Failed, JobStatus.Cancelled))
                job.SetState(state)
                If state <> JobStatus.Completed Then job.SetErrorMessage(text)
                LogMessage(If(state = JobStatus.Completed, LogLevel.OK, LogLevel.Error), text, True)
                Try
                    _database.UpdateStatus(job.GetDuration(), state)
                Catch e As SQLiteException
                    LogMessage(LogLevel.Error, SQLiteErrorMessages.ErrorCodeText(e.ErrorCode), False)
                End Try
            Case FileKind.Stopped
                HaltTimers()
                _document.SetEnabled(False)
                _backupTask = Nothing
                RefreshJobs()
                If job Is Nothing OrElse job.GetState() = JobStatus.Completed Then
                    SetCompletedState(True)
                Else
                    EnableIdleState()
                End If
            Case FileKind.Warning, FileKind.ParseError
                LogMessage(LogLevel.Warning, text, True)
            Case Else
                LogMessage(LogLevel.Info, text, True)
        End Select
    End Sub

End Class
