' Collects the hidden items stored one after another in a stream. TryRead reads an identifier,
' lets HiddenItemFactory choose a typed item for it, and keeps only items that the factory returns
' and that read successfully. GetHiddenItem returns the first kept item of a requested type.
Namespace Shell
Public Class HiddenItems
    Inherits List(Of HiddenItem)
    Implements IBinaryTryReadable
    Private ReadOnly _encoding As Text.Encoding
    Public Sub New(encoding As Text.Encoding)
        Me._encoding = encoding
    End Sub
    Public Function TryRead(reader As System.IO.BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
        Try
            Do While reader.BaseStream.Position < reader.BaseStream.Length
                Dim itemId As New HiddenItemId

                If Not itemId.TryRead(reader) Then
                    ' A failed identifier read only ends the loop, and the items gathered so far
                    ' remain.
                    Exit Do
                End If

                Dim item As HiddenItem = HiddenItemFactory.GetHiddenItem(itemId, Me._encoding)

                If item IsNot Nothing AndAlso item.TryRead Then
                    Me.Add(item)
                End If
            Loop
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function GetHiddenItem(Of T As HiddenItem)() As T
        ' Returns Nothing when no item of type T was collected.
        Return TryCast(Me.FirstOrDefault(Function(a) TypeOf a Is T), T)
    End Function
End Class
End Namespace
