''' <summary>
''' Computes a 32-bit FNV-1a hash over the string's UTF-16 code units; a null string returns the
''' starting offset unchanged.
''' </summary>
Friend NotInheritable Class StringHasher
    Friend Shared Function ComputeFnv1aHash(value As String) As UInteger
        Dim hash As UInteger = 2166136261UI
        If value IsNot Nothing Then
            For index As Integer = 0 To value.Length - 1
                hash = CUInt(((CULng(AscW(value(index))) Xor hash) * 16777619UL) And &HFFFFFFFFUL)
            Next
        End If
        Return hash
    End Function
End Class
