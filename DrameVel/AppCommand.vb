Friend Enum AppCommand As Integer
    NewJob = 0
End Enum
