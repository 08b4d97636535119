''' <summary>What IContextProvider.GetSource answers; the hidden code decides the value.</summary>
Friend Enum ConfigurationSource
    None = 0
End Enum

''' <summary>Keys of CacheHost's cache.</summary>
Friend Enum CacheKey
    None = 0
End Enum

' The choice fields of TrustData (WINTRUST_DATA), each a 32-bit value.
Friend Enum ControlKind As UInteger
    None = 0
End Enum

Friend Enum DeviceAccess As UInteger
    None = 0
End Enum

Friend Enum ControlMode As UInteger
    None = 0
End Enum

Friend Enum ControlOption As UInteger
    None = 0
End Enum

Friend Enum DeviceFlags As UInteger
    None = 0
End Enum

Friend Enum ContextHandle As UInteger
    None = 0
End Enum
