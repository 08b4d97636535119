' Reads two 16-byte GUIDs, a signature and a shell folder, from a fixed 32-byte block.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class DelegateItemData
        Implements IBinaryTryReadable

        Private _offset As Long

        Public Property Signature As GuidFolder

        Public Property ShellFolder As GuidFolder

        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                _offset = reader.BaseStream.Position
                If Not reader.CanRead(32) Then Return False
                Signature = New GuidFolder(reader.ReadGuid())
                ShellFolder = New GuidFolder(reader.ReadGuid())
                Return True
            Catch
                Return False
            Finally
                ' Runs on every exit, including the early False, so the stream always ends 32
                ' bytes past where the call began.
                reader.BaseStream.Position = _offset + 32
            End Try
        End Function
    End Class
End Namespace
