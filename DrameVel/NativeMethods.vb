''' <summary>
''' The Windows calls of the main window: kernel32 SetThreadExecutionState (keeps the machine awake
''' while the window is open) and user32 UnregisterDeviceNotification (ends the HID device
''' notification). Windows is their host; on any other system they stand in: the execution state is
''' only kept and handed back, and there is no notification to end.
''' </summary>
Friend NotInheritable Class NativeMethods

    Private Declare Function NativeSetThreadExecutionState Lib "kernel32.dll" Alias "SetThreadExecutionState" (flags As UInteger) As UInteger

    Private Declare Function UnregisterDeviceNotification Lib "user32.dll" (handle As IntPtr) As Boolean

    ''' <summary>
    ''' The stand-in's execution state, away from Windows.
    ''' </summary>
    Private Shared _executionState As UInteger

    Private Sub New()
    End Sub

    Private Shared Function IsWindows() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.Win32NT
    End Function

    ''' <summary>
    ''' Sets the thread's execution state and returns the one it replaces, as Windows does.
    ''' </summary>
    Friend Shared Function SetThreadExecutionState(flags As UInteger) As UInteger
        If IsWindows() Then Return NativeSetThreadExecutionState(flags)
        Dim previous As UInteger = _executionState
        _executionState = flags
        Return previous
    End Function

    ''' <summary>
    ''' Ends a device notification; a zero handle was never registered.
    ''' </summary>
    Friend Shared Sub ClosedownHIDDeviceNotification(handle As IntPtr)
        If handle <> IntPtr.Zero AndAlso IsWindows() Then UnregisterDeviceNotification(handle)
    End Sub

End Class
