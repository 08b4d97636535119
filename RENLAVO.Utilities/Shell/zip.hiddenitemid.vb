' Reads one hidden item block from a stream: a 16-bit size, a version and a 32-bit id, then the
' whole block, header included, into Data. HiddenItem readers then skip its first 8 bytes.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell

Public Class HiddenItemId
    Implements IBinaryTryReadable

    Private _size As UInt16
    Private _version As UInt16
    Private _id As HiddenId
    Private _data As Byte()

    Public ReadOnly Property Id As HiddenId
        Get
            Return Me._id
        End Get
    End Property

    Public ReadOnly Property Size As UInt16
        Get
            Return Me._size
        End Get
    End Property

    Public ReadOnly Property Version As UInt16
        Get
            Return Me._version
        End Get
    End Property

    Public ReadOnly Property Data As Byte()
        Get
            Return Me._data
        End Get
    End Property

    Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
        Dim startPosition As Long = reader.BaseStream.Position
        Try
            Me._size = reader.ReadUInt16()
            If Me._size = 0 OrElse Not reader.CanRead(6) Then
                Return False
            End If

            ' Only the low byte of the 16-bit version field is kept; for example, 0x0103 becomes
            ' 3.
            Me._version = CUShort(reader.ReadUInt16() And &HFF)
            Me._id = CType(reader.ReadInt32(), HiddenId)
            reader.BaseStream.Position = startPosition

            If Not reader.CanRead(Me._size) Then
                Return False
            End If

            Me._data = reader.ReadBytes(Me._size)
            Return True
        Catch
            Return False
        Finally
            ' Runs on every exit, so the stream ends at start plus size even when the block was
            ' rejected; for example, 100 plus 40 gives 140. A zero size leaves the stream at the
            ' start.
            reader.BaseStream.Position = startPosition + Me._size
        End Try
    End Function
End Class

End Namespace
