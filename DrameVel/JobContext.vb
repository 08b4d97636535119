''' <summary>
''' One job of the case file: its source, its output folder, its state and counters, and the files of
''' its run. GetDuration holds the job's row id in the case file. The run's files lie in the working
''' directory, the source root joined with the job name that GetTimestampedJobName gives.
''' </summary>
Friend NotInheritable Class JobContext

    Private Const DataFileName As String = "Hits.db"
    Private Const ReportFileName As String = "Report.txt"
    Private Const ErrorFileName As String = "Errors.txt"

    Private _duration As Long
    Private _hostName As String = String.Empty
    Private _priority As Integer
    Private _state As JobStatus
    Private _sourceFileName As String = String.Empty
    Private _sourceType As RENLAVO.Sources.SourceType
    Private _sourceRoot As String = String.Empty
    Private _logPath As String = String.Empty
    Private _tempPath As String = String.Empty
    Private _jobName As String = String.Empty
    Private _fileSize As Long
    Private _errorMessage As String = String.Empty
    Private _retryCount As Integer
    Private _maxRetries As Integer
    Private _resultEntries As New List(Of BrowserArtifactType)
    Private ReadOnly _properties As New Dictionary(Of Integer, Object)
    ''' <summary>
    ''' The worker thread and the window both append to the job's files, one at a time.
    ''' </summary>
    Private ReadOnly _fileLock As New Object

    Public Function GetDuration() As Long
        Return _duration
    End Function

    Public Sub SetDuration(value As Long)
        _duration = value
    End Sub

    Public Function GetHostName() As String
        Return _hostName
    End Function

    Public Sub SetHostName(value As String)
        _hostName = value
    End Sub

    Public Function GetPriority() As Integer
        Return _priority
    End Function

    Public Sub SetPriority(value As Integer)
        _priority = value
    End Sub

    Public Function GetState() As JobStatus
        Return _state
    End Function

    Public Sub SetState(value As JobStatus)
        _state = value
    End Sub

    Public Function GetSourceFileName() As String
        Return _sourceFileName
    End Function

    Public Sub SetSourceFileName(value As String)
        _sourceFileName = value
    End Sub

    Public Function GetSourceType() As RENLAVO.Sources.SourceType
        Return _sourceType
    End Function

    Public Sub SetSourceType(value As RENLAVO.Sources.SourceType)
        _sourceType = value
    End Sub

    ''' <summary>
    ''' The output folder under which each run gets its working directory.
    ''' </summary>
    Public Function GetSourceRoot() As String
        Return _sourceRoot
    End Function

    Public Sub SetSourceRoot(value As String)
        _sourceRoot = value
    End Sub

    Public Function GetRootDirectory() As String
        Return _sourceRoot
    End Function

    Public Function GetLogPath() As String
        Return _logPath
    End Function

    Public Sub SetLogPath(value As String)
        _logPath = value
    End Sub

    Public Function GetTempPath() As String
        Return _tempPath
    End Function

    Public Sub SetTempPath(value As String)
        _tempPath = value
    End Sub

    Public Sub SetJobName(value As String)
        _jobName = value
    End Sub

    ''' <summary>
    ''' Gives the job a new name made of its id and the current time, and returns it. The working
    ''' directory follows the new name.
    ''' </summary>
    Public Function GetTimestampedJobName() As String
        _jobName = String.Concat(_duration.ToString(), "_", TimestampProvider.GetCurrentTimestamp())
        Return _jobName
    End Function

    Public Function GetWorkingDirectory() As String
        Return IO.Path.Combine(_sourceRoot, _jobName)
    End Function

    ''' <summary>
    ''' The report of the run: the settings and messages the window logs, and the debug lines.
    ''' </summary>
    Public Function GetSettingsPath() As String
        Return IO.Path.Combine(GetWorkingDirectory(), ReportFileName)
    End Function

    ''' <summary>
    ''' The file that keeps the hits of the search until they are parsed.
    ''' </summary>
    Public Function GetDataFilePath() As String
        Return IO.Path.Combine(GetWorkingDirectory(), DataFileName)
    End Function

    Public Function GetFreeSpace() As Long
        Return New IO.DriveInfo(IO.Path.GetPathRoot(IO.Path.GetFullPath(GetWorkingDirectory()))).AvailableFreeSpace
    End Function

    Public Function GetFileSize() As Long
        Return _fileSize
    End Function

    Public Sub SetFileSize(value As Long)
        _fileSize = value
    End Sub

    Public Function GetErrorMessage() As String
        Return _errorMessage
    End Function

    Public Sub SetErrorMessage(value As String)
        _errorMessage = value
    End Sub

    ''' <summary>
    ''' The number of hits the search stored.
    ''' </summary>
    Public Function GetRetryCount() As Integer
        Return _retryCount
    End Function

    Public Sub SetRetryCount(value As Integer)
        _retryCount = value
    End Sub

    ''' <summary>
    ''' The number of hits parsed into records.
    ''' </summary>
    Public Function GetMaxRetries() As Integer
        Return _maxRetries
    End Function

    Public Sub SetMaxRetries(value As Integer)
        _maxRetries = value
    End Sub

    ''' <summary>
    ''' The artifact types the job searches for.
    ''' </summary>
    Public Function GetResultEntries() As List(Of BrowserArtifactType)
        Return _resultEntries
    End Function

    Public Sub SetResultEntries(value As List(Of BrowserArtifactType))
        _resultEntries = value
    End Sub

    ''' <summary>
    ''' The values found about the source and the machine of the run, by key.
    ''' </summary>
    Public Function GetProperties() As Dictionary(Of Integer, Object)
        Return _properties
    End Function

    ''' <summary>
    ''' Adds the given values, replacing those under the same keys.
    ''' </summary>
    Public Sub CopyProperties(values As Dictionary(Of Integer, Object))
        If values IsNot Nothing Then
            For Each pair As KeyValuePair(Of Integer, Object) In values
                _properties(pair.Key) = pair.Value
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps the machine, the user and the system of the run under keys 1 to 3, below the keys of
    ''' the source values.
    ''' </summary>
    Public Sub RecordEnvironmentInfo()
        _properties(1) = Environment.MachineName
        _properties(2) = Environment.UserName
        _properties(3) = RENLAVO.Utilities.EnvironmentHelper.GetOperatingSystemInfo()
    End Sub

    Public Sub WriteReportFile(text As String)
        AppendToFile(GetSettingsPath(), text)
    End Sub

    ''' <summary>
    ''' Writes one line to the report, after the time.
    ''' </summary>
    Public Sub WriteTextToFile(text As String)
        Dim stamp As String = TimestampFormatter.GetCurrentTimestamp()
        AppendToFile(GetSettingsPath(), String.Concat(stamp.PadRight(stamp.Length + 2), text, Environment.NewLine))
    End Sub

    Public Sub AppendLogLine(text As String)
        AppendToFile(IO.Path.Combine(GetWorkingDirectory(), ErrorFileName), text & Environment.NewLine)
    End Sub

    Public Sub AppendMessage(text As String)
        AppendToFile(IO.Path.Combine(GetWorkingDirectory(), ErrorFileName), text & Environment.NewLine & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Writes the kind, offset and version of the hit that was being read.
    ''' </summary>
    Public Sub AppendSummaryLine(artifact As ArtifactDescriptor)
        AppendLogLine(String.Join(vbTab, artifact.GetArtifactKind().ToString(), artifact.GetTimestamp().ToString(), artifact.GetVersion().ToString()))
    End Sub

    Private Sub AppendToFile(path As String, text As String)
        SyncLock _fileLock
            IO.File.AppendAllText(path, text)
        End SyncLock
    End Sub

End Class
