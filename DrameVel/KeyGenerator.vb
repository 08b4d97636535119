' Derives keys by XOR-ing text with bytes from StringExtension.GetMD5HashBytes of that same text,
' repeating the key cyclically. GenerateFileKey first confirms the file exists, works on its name
' only, and returns Base64 text. GenerateKey works on the UTF-8 bytes of any non-empty string and
' returns raw bytes. Each public method uses one of the two private ApplyXor overloads.
Option Strict On
Option Explicit On

Friend NotInheritable Class KeyGenerator

    Friend Shared Function GenerateFileKey(ByVal filePath As String) As String

        If String.IsNullOrEmpty(filePath) Then Throw New ArgumentException(String.Format(StringResources2.GetString(-1982317105), StringResources2.GetString(-1982279916)), StringResources2.GetString(-1982279931))
        If Not IO.File.Exists(filePath) Then Throw New IO.FileNotFoundException(StringResources2.GetString(-1982279874), filePath)

        ' Only the file name feeds the key, so the file's contents and directory have no effect,
        ' and two existing files with the same name give the same key.
        Dim fn = IO.Path.GetFileName(filePath)
        Dim key = RENLAVO.Utilities.Extensions.StringExtension.GetMD5HashBytes(fn)

        Return ApplyXor(fn, key)

    End Function

    Friend Shared Function GenerateKey(ByVal value As String) As Byte()
        If String.IsNullOrEmpty(value) Then Throw New ArgumentException(String.Format(StringResources2.GetString(-1982317105), StringResources2.GetString(-1982316550)), StringResources2.GetString(-1982279845))

        Dim key = RENLAVO.Utilities.Extensions.StringExtension.GetMD5HashBytes(value)
        Return ApplyXor(Text.Encoding.UTF8.GetBytes(value), key)

    End Function

    Private Shared Function ApplyXor(ByVal input As String, ByVal key() As Byte) As String

        If String.IsNullOrEmpty(input) Then Throw New ArgumentException(String.Format(StringResources2.GetString(-1982317105), StringResources2.GetString(-1982279852)), StringResources2.GetString(-1982279868))
        If key Is Nothing OrElse key.Length = 0 Then Throw New ArgumentException(String.Format(StringResources2.GetString(-1982317105), StringResources2.GetString(-1982279823)), StringResources2.GetString(-1982279829))

        Dim r(input.Length - 1) As Byte

        For i = 0 To input.Length - 1
            ' Convert.ToByte throws OverflowException for a character above 255, so a name
            ' containing one fails here instead of being encoded.
            Dim v1 As Byte = Convert.ToByte(input(i))
            ' i Mod key.Length repeats the key: with a 4-byte key, input positions 4 and 5 reuse
            ' key bytes 0 and 1.
            Dim v2 As Byte = key(i Mod key.Length)
            r(i) = v1 Xor v2
        Next

        Return Convert.ToBase64String(r)
    End Function

    Private Shared Function ApplyXor(ByVal v() As Byte, ByVal k() As Byte) As Byte()

        If v Is Nothing Then Throw New ArgumentNullException(StringResources2.GetString(-1982279836))
        If k Is Nothing Then Throw New ArgumentNullException(StringResources2.GetString(-1982280559))

        Dim r(v.Length - 1) As Byte

        For i = 0 To v.Length - 1
            Dim v1 As Byte = v(i)
            Dim v2 As Byte = k(i Mod k.Length)
            r(i) = v1 Xor v2
        Next

        Return r
    End Function

End Class
