' Switches the form's bar items, grids, progress bar, taskbar progress and status caption between
' fixed layouts for idle, reset, completed, failed and paused states. Each state method writes its
' own full set of Enabled flags, so the last one called decides what the user can click. The file
' also sets up the log-level editor for the main grid's first column and deletes the database rows
' behind the current job entries. It also blocks in a retry loop until a cache flag for the
' application's revision reports ready.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports RENLAVO.Utilities.Extensions
Imports DevExpress.Utils.Taskbar.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Friend NotInheritable Class MainForm
	Inherits XtraForm

#Region "Private Fields"

#End Region

	''' <summary>
	''' Enables nearly every command except the sixth and seventh items. It fills the progress bar
	''' to 100, puts the taskbar button in Error progress mode and shows caption label two.
	''' </summary>
	Private Sub EnableIdleState()
		With Me
			.GetFirstButtonItem().Enabled = True
			.GetEighteenthButtonItem().Enabled = True
			.GetSecondButtonItem().Enabled = True
			.GetThirdButtonItem().Enabled = True
			.GetFourthButtonItem().Enabled = True
			.GetFifthButtonItem().Enabled = True
			.GetSixthButtonItem().Enabled = False
			.GetSeventhButtonItem().Enabled = False
			.GetPopupSubItem().Enabled = True
			.GetFifthBarButton().Enabled = True
			.GetEighthButtonItem().Enabled = True
			.GetNinthButtonItem().Enabled = True
			.GetEleventhButtonItem().Enabled = True
			.GetBarSubItem().Enabled = True
			.GetTenthButtonItem().Enabled = True
			.GetThirteenthButtonItem().Enabled = True
			.GetTenthBarButton().Enabled = True
			.GetSecondPopupSubItem().Enabled = True
			.GetTwelfthButtonItem().Enabled = True
			.GetFourteenthButtonItem().Enabled = True
			.GetFifteenthButtonItem().Enabled = True
			.GetSixteenthButtonItem().Enabled = True
			' With zero or one entry in _jobEntries these four buttons are not disabled here. They
			' keep whatever Enabled value the previous state set, for example False after
			' ResetJobList or SetPausedState.
			If _jobEntries.Count > 1 Then
				.GetFirstBarButton().Enabled = True
				.GetSecondBarButton().Enabled = True
				.GetThirdBarButton().Enabled = True
				.GetFourthBarButton().Enabled = True
			End If
			.GetSecondGrid().Enabled = True
			.GetMainGrid().Enabled = True
			.GetProgressBar().Position = 100
			.GetTaskbarHelper().ProgressCurrentValue = 100
			.GetTaskbarHelper().ProgressMode = TaskbarButtonProgressMode.Error
			.GetStatusItem().Caption = MessageLabels.GetLabelTwo()
		End With
	End Sub

	''' <summary>
	''' Unlike the other state methods, this one also empties _jobEntries, so later Count &gt; 1
	''' checks fail until entries are added again. The four bar buttons are therefore disabled
	''' unconditionally.
	''' </summary>
	Private Sub ResetJobList()
		With Me
			.GetFirstButtonItem().Enabled = True
			.GetEighteenthButtonItem().Enabled = True
			.GetSecondButtonItem().Enabled = True
			.GetThirdButtonItem().Enabled = False
			.GetFourthButtonItem().Enabled = False
			.GetFifthButtonItem().Enabled = False
			.GetSixthButtonItem().Enabled = False
			.GetSeventhButtonItem().Enabled = False
			.GetPopupSubItem().Enabled = True
			.GetFifthBarButton().Enabled = False
			.GetEighthButtonItem().Enabled = False
			.GetNinthButtonItem().Enabled = False
			.GetEleventhButtonItem().Enabled = True
			.GetBarSubItem().Enabled = True
			.GetTenthButtonItem().Enabled = False
			.GetThirteenthButtonItem().Enabled = True
			.GetTenthBarButton().Enabled = True
			.GetSecondPopupSubItem().Enabled = True
			.GetTwelfthButtonItem().Enabled = True
			.GetFourteenthButtonItem().Enabled = True
			.GetFifteenthButtonItem().Enabled = True
			.GetSixteenthButtonItem().Enabled = True
			.GetFirstBarButton().Enabled = False
			.GetSecondBarButton().Enabled = False
			.GetThirdBarButton().Enabled = False
			.GetFourthBarButton().Enabled = False
			.GetSecondGrid().Enabled = True
			_jobEntries.Clear()
			.GetMainGrid().Enabled = True
			.GetDetailsControl().SetExpanded(False)
			.GetProgressBar().Position = 0
			' The taskbar mode switches to NoProgress before its value is zeroed, so both the
			' taskbar and the in-form bar end at 0.
			.GetTaskbarHelper().ProgressMode = TaskbarButtonProgressMode.NoProgress
			.GetTaskbarHelper().ProgressCurrentValue = 0
			.GetStatusItem().Caption = MessageLabels.GetLabelOne()
		End With
	End Sub

	''' <summary>
	''' Uses the same command layout as EnableIdleState except that the thirteenth item is disabled.
	''' The finished flag affects only the in-form progress bar.
	''' </summary>
	Private Sub SetCompletedState(ByVal finished As Boolean)
		With Me
			.GetFirstButtonItem().Enabled = True
			.GetEighteenthButtonItem().Enabled = True
			.GetSecondButtonItem().Enabled = True
			.GetThirdButtonItem().Enabled = True
			.GetFourthButtonItem().Enabled = True
			.GetFifthButtonItem().Enabled = True
			.GetSixthButtonItem().Enabled = False
			.GetSeventhButtonItem().Enabled = False
			.GetPopupSubItem().Enabled = True
			.GetFifthBarButton().Enabled = True
			.GetEighthButtonItem().Enabled = True
			.GetNinthButtonItem().Enabled = True
			.GetEleventhButtonItem().Enabled = True
			.GetBarSubItem().Enabled = True
			.GetTenthButtonItem().Enabled = True
			.GetThirteenthButtonItem().Enabled = False
			.GetTenthBarButton().Enabled = True
			.GetSecondPopupSubItem().Enabled = True
			.GetTwelfthButtonItem().Enabled = True
			.GetFourteenthButtonItem().Enabled = True
			.GetFifteenthButtonItem().Enabled = True
			.GetSixteenthButtonItem().Enabled = True
			If _jobEntries.Count > 1 Then
				.GetFirstBarButton().Enabled = True
				.GetSecondBarButton().Enabled = True
				.GetThirdBarButton().Enabled = True
				.GetFourthBarButton().Enabled = True
			End If
			.GetSecondGrid().Enabled = True
			.GetMainGrid().Enabled = True
			' True leaves the bar full at 100 and False drops it to 0. In both branches the
			' taskbar indicator is cleared to NoProgress with value 0.
			If finished = True Then
				.GetProgressBar().Position = 100
				.GetTaskbarHelper().ProgressCurrentValue = 0
				.GetTaskbarHelper().ProgressMode = TaskbarButtonProgressMode.NoProgress
			Else
				.GetProgressBar().Position = 0
				.GetTaskbarHelper().ProgressCurrentValue = 0
				.GetTaskbarHelper().ProgressMode = TaskbarButtonProgressMode.NoProgress
			End If
			.GetStatusItem().Caption = MessageLabels.GetLabelFive()
		End With
	End Sub

	''' <summary>
	''' Locks most commands but leaves the fifth, seventh and ninth items and the popup items
	''' usable. The progress bar position is left as it was, and the taskbar shows Paused mode.
	''' </summary>
	Private Sub SetFailedState(ByVal updateCaption As Boolean)
		With Me
			.GetFirstButtonItem().Enabled = False
			.GetEighteenthButtonItem().Enabled = False
			.GetSecondButtonItem().Enabled = False
			.GetThirdButtonItem().Enabled = False
			.GetFourthButtonItem().Enabled = False
			.GetFifthButtonItem().Enabled = True
			.GetSixthButtonItem().Enabled = False
			.GetSeventhButtonItem().Enabled = True
			.GetPopupSubItem().Enabled = True
			.GetFifthBarButton().Enabled = False
			.GetEighthButtonItem().Enabled = False
			.GetNinthButtonItem().Enabled = True
			.GetEleventhButtonItem().Enabled = False
			.GetBarSubItem().Enabled = False
			.GetTenthButtonItem().Enabled = False
			.GetThirteenthButtonItem().Enabled = False
			.GetTenthBarButton().Enabled = False
			.GetSecondPopupSubItem().Enabled = True
			.GetTwelfthButtonItem().Enabled = True
			.GetFourteenthButtonItem().Enabled = True
			.GetFifteenthButtonItem().Enabled = True
			.GetSixteenthButtonItem().Enabled = True
			If _jobEntries.Count > 1 Then
				.GetFirstBarButton().Enabled = True
				.GetSecondBarButton().Enabled = True
				.GetThirdBarButton().Enabled = True
				.GetFourthBarButton().Enabled = True
			End If
			.GetTaskbarHelper().ProgressMode = TaskbarButtonProgressMode.Paused
			' Passing False keeps a caption the caller has already set. Only True replaces it with
			' label four.
			If updateCaption = True Then .GetStatusItem().Caption = MessageLabels.GetLabelFour()
		End With
	End Sub

	''' <summary>
	''' Enables the sixth and seventh items and disables the four bar buttons regardless of
	''' _jobEntries. The taskbar returns to Normal mode and its progress value is left untouched.
	''' </summary>
	Private Sub SetPausedState()
		With Me
			.GetFirstButtonItem().Enabled = False
			.GetEighteenthButtonItem().Enabled = False
			.GetSecondButtonItem().Enabled = False
			.GetThirdButtonItem().Enabled = False
			.GetFourthButtonItem().Enabled = False
			.GetFifthButtonItem().Enabled = False
			.GetSixthButtonItem().Enabled = True
			.GetSeventhButtonItem().Enabled = True
			.GetPopupSubItem().Enabled = True
			.GetFifthBarButton().Enabled = False
			.GetEighthButtonItem().Enabled = False
			.GetNinthButtonItem().Enabled = True
			.GetEleventhButtonItem().Enabled = False
			.GetBarSubItem().Enabled = False
			.GetTenthButtonItem().Enabled = False
			.GetThirteenthButtonItem().Enabled = False
			.GetTenthBarButton().Enabled = False
			.GetSecondPopupSubItem().Enabled = True
			.GetTwelfthButtonItem().Enabled = True
			.GetFourteenthButtonItem().Enabled = True
			.GetFifteenthButtonItem().Enabled = True
			.GetSixteenthButtonItem().Enabled = True
			.GetFirstBarButton().Enabled = False
			.GetSecondBarButton().Enabled = False
			.GetThirdBarButton().Enabled = False
			.GetFourthBarButton().Enabled = False
			.GetTaskbarHelper().ProgressMode = TaskbarButtonProgressMode.Normal
			.GetStatusItem().Caption = MessageLabels.GetLabelSix()
		End With
	End Sub

	''' <summary>
	''' Builds the image combo editor that lets the main grid's first column show a log level with
	''' an icon.
	''' </summary>
	Private Sub InitializeStatusCombo()
		Dim comboItem = New RepositoryItemImageComboBox()
		comboItem.SmallImages = GetImageCollection()
		' Each item's value and description are both the enum name, so cell values must match
		' those strings. The third argument is an image index into GetImageCollection, 0 through 6
		' in this listed order, so reordering items or images changes which icon a level shows.
		comboItem.Items.Add(LogLevel.Debug.ToString(), LogLevel.Debug.ToString(), 0)
		comboItem.Items.Add(LogLevel.Error.ToString(), LogLevel.Error.ToString(), 1)
		comboItem.Items.Add(LogLevel.Fatal.ToString(), LogLevel.Fatal.ToString(), 2)
		comboItem.Items.Add(LogLevel.Info.ToString(), LogLevel.Info.ToString(), 3)
		comboItem.Items.Add(LogLevel.OK.ToString(), LogLevel.OK.ToString(), 4)
		comboItem.Items.Add(LogLevel.Verbose.ToString(), LogLevel.Verbose.ToString(), 5)
		comboItem.Items.Add(LogLevel.Warning.ToString(), LogLevel.Warning.ToString(), 6)
		' Adding the editor to the grid's RepositoryItems, as well as assigning it to ColumnEdit,
		' ties it to that grid.
		GetMainGrid().RepositoryItems.Add(comboItem)
		GetFirstColumn().ColumnEdit = comboItem
	End Sub

	''' <summary>
	''' Deletes every entry currently in _jobEntries, not a filtered subset. Returns True on
	''' success, or False after showing a message when SQLite throws.
	''' </summary>
	Private Function DeleteSelectedJobs() As Boolean
		Dim addresses = New List(Of Long)()
		For Each entry In _jobEntries
			addresses.Add(entry.Address)
		Next

		Try
			_database.DeleteRange(addresses)
		Catch x As SQLiteException
			' The message embeds the text for the exception's ErrorCode. Exceptions of other types
			' are not caught here and propagate to the caller.
			XtraMessageBox.Show(String.Format(ResourceStrings11.GetStringResource20(), SQLiteErrorMessages.ErrorCodeText(x.ErrorCode)), ResourceStrings11.GetStringResource21(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Performs the same deletion as DeleteSelectedJobs but without catching. An SQLiteException
	''' propagates and skips FocusRow, so the row is refocused only after the delete completes.
	''' </summary>
	Private Sub DeleteJobsAndRefresh(ByVal rowHandle As Integer)
		Dim addresses = New List(Of Long)()
		For Each entry In _jobEntries
			addresses.Add(entry.Address)
		Next

		_database.DeleteRange(addresses)
		FocusRow(rowHandle)
	End Sub

	''' <summary>
	''' Loops until the CacheHost singleton reports the flag for the current revision, offering
	''' Retry or Cancel each time it does not.
	''' </summary>
	Private Sub WaitUntilReady()
		' _isClosing stays True for the whole wait and is reset only on the ready path. After
		' Cancel it remains True while the form closes.
		_isClosing = True
		Dim ready As Boolean = False
		' Revision and name are read once before the loop, so every retry checks the same
		' revision.
		Dim revision As UInteger = _appContext.GetRevision().Value
		Dim name As String = _appContext.GetName()
		While ready = False
			ready = RENLAVO.Utilities.Patterns.SingletonBase(Of CacheHost).Instance.CheckFlag(revision)
			If ready = True Then
				' The timers restart and a running task goes on: ItemProcessor.Pause resumes the
				' work that Cancel held below while the resource was missing.
				If _backupTask IsNot Nothing AndAlso _backupTask.GetState() = ControllerState.Running Then
					StartTimers()
					_backupTask.Pause()
				End If

				_isClosing = False
				Return
			Else
				' While not ready, a running backup task has its jobs reloaded and is then held
				' with Cancel. The ready branch above later resumes it.
				If _backupTask IsNot Nothing AndAlso _backupTask.GetState() = ControllerState.Running Then
					ReloadJobs()
					_backupTask.Cancel()
				End If

				Dim result As DialogResult = XtraMessageBox.Show(String.Format(Resources2.ResourceString09(), name).Unescape(), Resources2.ResourceString10(), MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
				' Cancel sets _cancelRequested before CloseForm and ends the wait without a ready
				' flag. Retry goes back to CheckFlag, and any other result also falls through to
				' another iteration.
				If result = Windows.Forms.DialogResult.Cancel Then
					_cancelRequested = True
					CloseForm()
					Return
				ElseIf result = Windows.Forms.DialogResult.Retry Then
					Continue While
				End If
			End If
		End While
	End Sub

End Class
