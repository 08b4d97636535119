Partial Friend NotInheritable Class ItemProcessor
    Inherits EventSourceBase

    Private _blockSize As Long
    Private _currentItem As JobContext
    Private _store As SqliteStore
    Private _index As Integer = -1
    Private _extractor As HistoryExtractor
    Private _items As List(Of JobContext)
    Private _lastIndex As Integer
    Private _buildMode As BuildMode
    Private _state As ControllerState = ControllerState.Idle

    Public Sub New(messageHandler As EventSourceBase.MessageHandler, stateHandler As EventSourceBase.StateChangedHandler)
        MessageReceived = messageHandler
        StateChanged = stateHandler
    End Sub

    Public Function GetCurrentItem() As JobContext
        Return _currentItem
    End Function

    Public Function GetState() As ControllerState
        Return _state
    End Function

    Public Sub Pause()
        If _extractor IsNot Nothing Then
            _state = ControllerState.Running
            _extractor.ResumeWork()
        End If
    End Sub

    Public Sub [Stop]()
        _extractor?.RequestStop()
    End Sub

    Public Sub Suspend()
        _extractor?.CancelWork()
    End Sub

    Public Sub Cancel()
        _extractor?.PauseWork()
    End Sub

    Public Sub [Resume]()
        If _extractor IsNot Nothing Then
            _state = ControllerState.Paused
            _extractor.SuspendWork()
        End If
    End Sub

    ''' <summary>
    ''' Takes a snapshot of the store's jobs and starts the queue at once. An empty store gives a
    ''' last index of -1.
    ''' </summary>
    Public Sub Load(store As SqliteStore, blockSize As Long, mode As BuildMode)
        _store = store
        _blockSize = blockSize
        _buildMode = mode
        _items = _store.GetAll()
        _lastIndex = _items.Count - 1
        ProcessNext()
    End Sub

    Private Sub OnStateChanged(isRunning As Boolean, progress As Integer, current As Long, total As Long)
        NotifyStateChanged(isRunning, progress, current, total)
    End Sub

    ''' <summary>
    ''' Completed and Skipped advance to the next job. Cancelled and Failed end the queue, set Idle
    ''' and send an extra Stopped message. Paused, Stopped and Resumed are only forwarded.
    ''' </summary>
    Private Sub OnMessage(kind As FileKind, text As String)
        NotifyMessage(kind, text)
        Select Case kind
            Case FileKind.Completed
                ProcessNext()
            Case FileKind.Cancelled, FileKind.Failed
                _state = ControllerState.Idle
                NotifyMessage(FileKind.Stopped, text)
            Case FileKind.Skipped
                NotifyMessage(FileKind.Warning, ResourceStrings12.LocalizedString065())
                ProcessNext()
            Case FileKind.Paused, FileKind.Stopped, FileKind.Resumed
        End Select
    End Sub

    Private Sub NotifyStateChanged(isRunning As Boolean, progress As Integer, current As Long, total As Long)
        ' Invoke on a handler that is Nothing throws NullReferenceException. The constructor sets
        ' both handlers from its arguments.
        StateChanged.Invoke(isRunning, progress, current, total)
    End Sub

    Private Sub NotifyMessage(kind As FileKind, text As String)
        MessageReceived.Invoke(kind, text)
    End Sub

    Private Sub ProcessItem(index As Integer)
        ' Jobs already Completed are not rerun, and the queue moves straight on to the next one.
        If _items(index).GetState() <> JobStatus.Completed Then
            Try
                Dim extractor As New HistoryExtractor(AddressOf OnMessage, AddressOf OnStateChanged)
                extractor.SetBlockSize(_blockSize)
                extractor.SetLogLevel(_buildMode)
                _extractor = extractor
            Catch ex As Exception
            End Try
            _currentItem = _items(index)
            _state = ControllerState.Running
            ' This is the last step for this job. The queue moves on only when OnMessage receives
            ' Completed or Skipped.
            _extractor.StartExtraction(_currentItem)
            Return
        End If
        ProcessNext()
    End Sub

End Class
