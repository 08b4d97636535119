' Returns a 20-byte block read at a caller-given offset from a companion file in the same
' directory as the constructor's path, or Nothing when that file does not exist.
Imports System.IO

Friend NotInheritable Class CompanionFileReader

    Private ReadOnly _fileName As String
    Private ReadOnly _directory As String

    Public Sub New(filePath As String)
        _fileName = StringResources2.GetString(-1982317197)
        _directory = Path.GetDirectoryName(filePath)
    End Sub

    Public Function ReadBytesAt(offset As Long) As Byte()
        Dim result As Byte()
        Dim buffer(19) As Byte
        Dim fullPath As String = Path.Combine(_directory, KeyDecryptor.DecryptToString(StringResources2.GetString(-1982317298), _fileName))
        If Not File.Exists(fullPath) Then
            result = Nothing
        Else
            Using stream As New FileStream(fullPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                stream.Position = offset
                ' A short read leaves the rest of the 20-byte buffer zero, and FileShare.ReadWrite
                ' lets the file stay open for writing elsewhere while it is read.
                stream.Read(buffer, 0, buffer.Length)
            End Using
            result = buffer
        End If
        Return result
    End Function

End Class
