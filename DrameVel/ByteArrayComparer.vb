' Compares two byte arrays for equal length and equal contents, element by element.
Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Auto, CharSet:=CharSet.Auto)>
Friend Module ByteArrayComparer

    Friend Function ArraysEqual(ByVal first() As Byte, ByVal second() As Byte) As Boolean
        ' Even two Nothing arrays throw here rather than counting as equal.
        If first Is Nothing OrElse second Is Nothing Then
            Throw New ArgumentNullException()
        End If
        If first Is second Then Return True
        If first.Length <> second.Length Then Return False
        For i As Integer = 0 To first.Length - 1
            If first(i) <> second(i) Then Return False
        Next i
        Return True
    End Function

End Module
