''' <summary>
''' Idle is 0, so a new queue reads as Idle. Started is the state a running queue is in.
''' </summary>
Friend Enum ControllerState As Integer
    Idle = 0
    Running = 1
    Started = Running
    Paused = 2
End Enum
