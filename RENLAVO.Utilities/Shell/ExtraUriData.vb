' Reads a null-terminated Unicode string from a binary stream at a byte offset fixed by the
' constructor. ReadFrom seeks to that offset, discards four 16-bit header values, and stores the
' text that follows, so for offset 100 the string starts at byte 108. Fragment and ToString return
' an empty string until ReadFrom succeeds.
Imports RENLAVO.Utilities.Extensions

Namespace Shell
Public Class ExtraUriData
    Implements IBinaryReadable

    Private ReadOnly _position As Long
    Private _fragment As String = String.Empty

    Public Sub New(offset As Long)
        _position = offset
    End Sub

    Public ReadOnly Property Fragment As String
        Get
            Return _fragment
        End Get
    End Property

    Public Sub ReadFrom(reader As IO.BinaryReader) Implements IBinaryReadable.ReadFrom
        Read(reader, _position)
    End Sub

    Public Overrides Function ToString() As String
        Return _fragment
    End Function

    Private Sub Read(reader As IO.BinaryReader, offset As Long)

        If reader Is Nothing Then
            Throw New ArgumentNullException(NameOf(reader))
        End If

        ' An offset equal to the stream length passes this check, but the first ReadInt16 then
        ' throws EndOfStreamException.
        If offset < 0 OrElse offset > reader.BaseStream.Length - 0 Then
            Throw New ArgumentOutOfRangeException(NameOf(offset))
        End If

        Try
            reader.BaseStream.Seek(offset, IO.SeekOrigin.Begin)

            reader.ReadInt16() ' cb: 2 bytes
            reader.ReadInt16() ' version: 2 bytes
            reader.ReadInt16() ' blockId: 2 bytes
            reader.ReadInt16() ' 0x0022 or 0x0002: 2 bytes
            _fragment = reader.ReadNullTerminatedUnicodeString()
        Catch
            Throw
        End Try

    End Sub

End Class

End Namespace
