' Shows a dialog that checks for a newer release on a background thread and writes a formatted
' report into the memo. Load creates the BackgroundWorker and wires its handlers, and Shown starts
' it. DoWork builds a SoftwareUpdate for the executing assembly and asks whether an update is
' available. RunWorkerCompleted then picks the cancelled, error, update or no-update path. The
' sbMain builder and the softwareUpdate field are shared state: both are created on the worker
' thread, and then each display method appends to the builder and rewrites the whole memo.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Text
Imports RENLAVO.Utilities
Imports DevExpress.Skins
Imports Serilog

Friend NotInheritable Class UpdateForm

    ' this form uses DD.Utilities.SoftwareUpdate class in DD.Utilities.dll assembly
    ' to check for new releases

    Private sbMain As StringBuilder
    ' worker thread info
    Private workerMain As BackgroundWorker
    ' software update object
    Private softwareUpdate As RENLAVO.Utilities.SoftwareUpdate

    ''' <summary>
    ''' The shared UpdateUrl is set here, before any SoftwareUpdate instance is built in
    ''' CheckSoftwareUpdate. The download button stays hidden until DisplaySuccess shows it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        RENLAVO.Utilities.SoftwareUpdate.UpdateUrl = My.Settings.UpdateUrl
        BtnCheckAgain.Visible = False
    End Sub

    Private Sub UpdateForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The worker is created on Load, not in the constructor. Shown relies on it existing, and
        ' FormClosing checks for Nothing.
        workerMain = New BackgroundWorker()
        workerMain.WorkerSupportsCancellation = True
        workerMain.WorkerReportsProgress = True

        Me.CenterToScreen()

        AddHandler workerMain.DoWork, AddressOf workerMain_DoWork
        AddHandler workerMain.ProgressChanged, AddressOf workerMain_ProgressChanged
        AddHandler workerMain.RunWorkerCompleted, AddressOf workerMain_RunWorkerCompleted

    End Sub

    ''' <summary>
    ''' Shown fires after Load, so workerMain is set. The IsBusy test keeps RunWorkerAsync from
    ''' throwing InvalidOperationException while a run is still active.
    ''' </summary>
    Private Sub UpdateForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        OKButton.Select()
        If Not workerMain.IsBusy Then workerMain.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending and does not interrupt the request. DoWork sees
    ''' the flag after IsUpdateAvailable returns and marks the run cancelled, so nothing is
    ''' displayed.
    ''' </summary>
    Private Sub UpdateForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If workerMain Is Nothing Then Exit Sub

        If workerMain.WorkerSupportsCancellation Then
            If workerMain.IsBusy Then
                workerMain.CancelAsync()
            End If
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' cancel task thread
        If workerMain IsNot Nothing AndAlso workerMain.WorkerSupportsCancellation AndAlso workerMain.IsBusy Then
            workerMain.CancelAsync()
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' The button is visible only after DisplaySuccess, when softwareUpdate holds the download
    ''' address. A failure to launch it is logged, not shown.
    ''' </summary>
    Private Sub btnOpenUrl_Click(sender As Object, e As EventArgs) Handles BtnCheckAgain.Click
        Try
            Process.Start(softwareUpdate.DownloadUrl)
        Catch ex As Exception
            Log.Error(ex, "software update open url")
        End Try
    End Sub

    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    ''' <summary>
    ''' Runs on the worker thread, and a True result means an update is available. An exception from
    ''' CheckSoftwareUpdate is caught by BackgroundWorker and passed on as e.Error.
    ''' </summary>
    Private Sub workerMain_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        e.Result = CheckSoftwareUpdate(worker)
        ' if user cancels to prevent waiting, e.Cancel = True if necessary
        If worker.CancellationPending Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after ReportProgress(0), and the percentage is ignored. sbMain already
    ''' exists here because it is created before the report.
    ''' </summary>
    Private Sub workerMain_ProgressChanged(sender As Object, e As ProgressChangedEventArgs)

        sbMain.AppendLine().AppendLine()
        sbMain.Append(Spaces(2)).AppendLine(MessageResources.GetMessage05())

        DisplayLog(sbMain)

    End Sub

    ''' <summary>
    ''' A new builder is created on each run so text from an earlier check does not accumulate. The
    ''' catch rethrows unchanged, so failures still reach e.Error.
    ''' </summary>
    Private Function CheckSoftwareUpdate(worker As BackgroundWorker) As Boolean
        Dim success As Boolean = False
        Try
            ' progress
            sbMain = New StringBuilder()
            ' check for software update
            softwareUpdate = New SoftwareUpdate(Reflection.Assembly.GetExecutingAssembly())

            worker.ReportProgress(0)
            success = softwareUpdate.IsUpdateAvailable()

        Catch
            Throw
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Order matters: reading e.Result when e.Error is set throws, so the error test has to come
    ''' before the result test.
    ''' </summary>
    Private Sub workerMain_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)

        Const SUCCESS As Boolean = True

        If e.Cancelled Then
            ' user cancelled task
            Exit Sub

        ElseIf e.Error IsNot Nothing Then
            ' task error!
            DisplayError(softwareUpdate)

        ElseIf CType(e.Result, Boolean) = SUCCESS Then
            ' task success - update available
            DisplaySuccess(softwareUpdate)

        Else
            DisplayNoUpdates(softwareUpdate)

        End If

    End Sub

    ''' <summary>
    ''' The memo is replaced with the whole builder each time, so the progress line stays above the
    ''' final report.
    ''' </summary>
    Private Sub DisplayLog(sb As StringBuilder)
        Memo.Text = sb.ToString()
    End Sub

    Private Sub DisplaySuccess(softwareUpdate As RENLAVO.Utilities.SoftwareUpdate)

        ' new release available

        BtnCheckAgain.Visible = True

        ' Each line formats one message template with one SoftwareUpdate value and is prefixed by
        ' a fixed count of spaces from Spaces.
        sbMain.Append(Spaces(2)).AppendFormat(MessageResources.GetMessage07(), softwareUpdate.ProductName).AppendLine().AppendLine()
        sbMain.Append(Spaces(9)).AppendFormat(MessageResources.GetMessage12(), softwareUpdate.CurrentVersion).AppendLine()
        sbMain.Append(Spaces(4)).AppendFormat(MessageResources.GetMessage01(), softwareUpdate.AvailableVersion).AppendLine().AppendLine()
        sbMain.Append(Spaces(9)).AppendFormat(MessageResources.GetMessage06(), softwareUpdate.ReleaseDate.ToLongDateString()).AppendLine()
        sbMain.Append(Spaces(13)).AppendFormat(MessageResources.GetMessage04(), softwareUpdate.Hash).AppendLine().AppendLine().AppendLine()

        sbMain.Append(Spaces(2)).AppendFormat(MessageResources.GetMessage02())

        DisplayLog(sbMain)
    End Sub

    Private Sub DisplayNoUpdates(softwareUpdate As RENLAVO.Utilities.SoftwareUpdate)

        ' no new release available
        BtnCheckAgain.Visible = False

        ' An empty host response is reported through DisplayError instead of the version lines.
        If softwareUpdate.IsEmptyResponse Then
            DisplayError(softwareUpdate)
        Else
            sbMain.Append(Spaces(2)).AppendFormat(MessageResources.GetMessage08(), softwareUpdate.ProductName).AppendLine().AppendLine()
            sbMain.Append(Spaces(9)).AppendFormat(MessageResources.GetMessage12(), softwareUpdate.CurrentVersion).AppendLine()
            DisplayLog(sbMain)
        End If

    End Sub

    Private Sub DisplayError(softwareUpdate As RENLAVO.Utilities.SoftwareUpdate)
        ' error or no response from host?
        BtnCheckAgain.Visible = False

        sbMain.AppendLine()
        sbMain.Append(Spaces(2)).AppendFormat(MessageResources.GetMessage11()).AppendLine()
        sbMain.Append(Spaces(2)).AppendFormat(MessageResources.GetMessage03()).AppendLine().AppendLine()
        sbMain.Append(Spaces(2)).AppendFormat(MessageResources.GetMessage10()).AppendLine().AppendLine()
        sbMain.Append(Spaces(9)).AppendFormat(MessageResources.GetMessage09())
        DisplayLog(sbMain)
    End Sub

    ''' <summary>
    ''' 32 is the space character code. For example, Spaces(2) returns two spaces and Spaces(0)
    ''' returns an empty string, while a negative amount makes the String constructor throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Function Spaces(amount As Integer) As String
        Const SPACE As Integer = 32
        Return New String(CChar(ChrW(SPACE)), amount)
    End Function

End Class
