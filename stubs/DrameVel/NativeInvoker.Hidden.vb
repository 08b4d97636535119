' Stand-ins for the hidden constant and string layer DrameVel's code calls (NativeInvoker.GetHandle,
' NativeInvoker2.InvokeNative, AesDecryptor.DecryptText): the values they stand for are hidden, so each
' answers its type's default, or the hidden text itself, and decodes nothing.
Friend NotInheritable Class NativeInvoker

    ''' <summary>Answers the default flag value.</summary>
    Friend Shared Function GetHandle(ByVal token As Long) As StatusFlags
        Return Nothing
    End Function

End Class

Friend NotInheritable Class NativeInvoker2

    ''' <summary>Answers 0.</summary>
    Friend Shared Function InvokeNative(ByVal token As Long) As Integer
        Return 0
    End Function

End Class

Friend NotInheritable Class AesDecryptor

    ''' <summary>Answers the hidden text's own bytes, so the string stays its token.</summary>
    Friend Shared Function DecryptText(ByVal encryptedValue As String, ByVal password As String) As Byte()
        Return Text.Encoding.UTF8.GetBytes(encryptedValue)
    End Function

End Class
