' Rotates ASCII letters 13 places within their case and leaves other bytes unchanged, so encoding
' twice restores the text.
Imports System.Text

Namespace Encoders
Public Class ROT13
    Public Shared Function Encode(data As String) As String
        If String.IsNullOrEmpty(data) Then Return String.Empty

        Dim buffer = Encoding.ASCII.GetBytes(data)
        Dim n = buffer.Length - 1
        Dim newBuffer(n) As Byte
        For i As Integer = 0 To n
            Dim b = CByte(buffer(i))
            Dim nb As Byte = b
            ' For example, "A" (65) becomes "N" (78) and "n" (110) becomes "a" (97).
            If (65 <= b AndAlso b <= 77) OrElse (97 <= b AndAlso b <= 109) Then
                nb += 13
            ElseIf (78 <= b AndAlso b <= 90) OrElse (110 <= b AndAlso b <= 122) Then
                nb -= 13
            End If
            newBuffer(i) = nb
        Next
        Return Encoding.ASCII.GetString(newBuffer)
    End Function
End Class
End Namespace
