Partial Friend NotInheritable Class ItemProcessor

    ''' <summary>
    ''' Starts the job after the current one. Past the last job the queue ends: it goes Idle and
    ''' sends Stopped, as a queue ended by a failure does.
    ''' </summary>
    Private Sub ProcessNext()
        _index += 1
        If _index <= _lastIndex Then
            ProcessItem(_index)
            Return
        End If
        _state = ControllerState.Idle
        NotifyMessage(FileKind.Stopped, String.Empty)
    End Sub

End Class
