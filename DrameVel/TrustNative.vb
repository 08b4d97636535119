' Declares the Windows WinVerifyTrustEx function from wintrust.dll. It takes a window handle, an
' action GUID marshalled as a pointer, and a TrustData by reference, and returns a raw integer
' result.
Imports System.Runtime.InteropServices

Friend NotInheritable Class TrustNative

    <DllImport("wintrust.dll", EntryPoint:="WinVerifyTrustEx")>
    Public Shared Function WinVerifyTrustEx(<[In], MarshalAs(UnmanagedType.SysInt)> windowHandle As IntPtr,
                                            <[In], MarshalAs(UnmanagedType.LPStruct)> actionId As Guid,
                                            <[In]> ByRef trustData As TrustData) As Integer
    End Function

End Class
