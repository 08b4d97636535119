' Fills an ItemID's Data with one entry's payload from a stream, after reading its 2-byte length.
' A length of 2 or less leaves Data as Nothing, which callers treat as the list terminator. A
' length larger than the bytes remaining throws InvalidItemIDListException.
Namespace Shell
Public Class ItemIDReader
    Implements IBinaryReadable

    Sub New(shitem As ItemID)
        Me.Item = shitem
    End Sub
    Public ReadOnly Property Item As ItemID
    Public Sub ReadFrom(reader As System.IO.BinaryReader) Implements IBinaryReadable.ReadFrom
        Dim length As UInt16 = reader.ReadUInt16()

        ' 2 is null terminator
        If length <= &H2 Then
            Return
        End If

        ' Always 2 bytes for the length
        If (reader.BaseStream.Length - reader.BaseStream.Position) < (CUInt(length) - 2) Then
            Throw New InvalidItemIDListException(NameOf(ReadFrom))
        End If

        ' We already read the length
        Me.Item.Data = reader.ReadBytes(length - 2)
    End Sub
End Class
End Namespace
