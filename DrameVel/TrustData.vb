''' <summary>
''' Structure passed by reference to WinVerifyTrustEx. As a Visual Basic structure it is laid out
''' sequentially in declaration order, with pointers held as IntPtr.
''' </summary>
Friend Structure TrustData

    Public Size As UInteger
    Public PolicyData As IntPtr
    Public ClientData As IntPtr
    Public UiChoice As ControlKind
    Public RevocationChoice As DeviceAccess
    Public UnionChoice As ControlMode
    Public FileTarget As IntPtrUnion
    Public ActionState As ControlOption
    Public StateHandle As IntPtr
    Public ReferenceUrl As IntPtr
    Public ProviderFlags As DeviceFlags
    Public UiContext As ContextHandle
    Public SettingsHandle As IntPtr

End Structure
