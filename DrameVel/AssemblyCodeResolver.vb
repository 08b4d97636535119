' Maps an assembly's file name to a 16-bit code. The lowercase base name of the assembly's
' location is compared with three names built by KeyDecryptor.DecryptToString. The matching
' branch, or the fallback, returns the narrowed result of a NativeInvoker2.InvokeNative call.
Imports System.IO
Imports System.Reflection

Friend NotInheritable Class AssemblyCodeResolver

    Friend Shared Function GetPlatformCode(targetAssembly As Assembly) As UShort
        ' Dropping the extension and lowercasing means a match needs each built name to be
        ' lowercase too, because Select Case compares strings binarily by default.
        Dim fileName As String = Path.GetFileNameWithoutExtension(targetAssembly.Location).ToLowerInvariant()
        Dim firstName As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982280566), StringResources2.GetString(-1982330807))
        Dim secondName As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982280501), StringResources2.GetString(-1982330709))
        Dim thirdName As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982280696), StringResources2.GetString(-1982317996))

        Select Case fileName
            Case firstName
                Return CUShort(NativeInvoker2.InvokeNative(-585883363L))
            Case secondName
                Return CUShort(NativeInvoker2.InvokeNative(-386273919L))
            Case thirdName
                Return CUShort(NativeInvoker2.InvokeNative(-513085827L))
            Case Else
                ' Any name that matches none of the three lands here, so an unknown assembly still
                ' gets a code; CUShort raises an overflow error for a value outside 0 to 65535.
                Return CUShort(NativeInvoker2.InvokeNative(-365726495L))
        End Select
    End Function

End Class
