Imports RENLAVO.Utilities.Extensions

Namespace Shell
Public Class ItemNetworkShare
    Private ReadOnly _rootFolder As ItemRootFolder
    Public Sub New(rootFolder As ItemRootFolder)
        Me._rootFolder = rootFolder
    End Sub
    Public ReadOnly Property Description As String = String.Empty
    Public ReadOnly Property Name As String = String.Empty
    Public ReadOnly Property NetworkType As String = String.Empty
    ''' <summary>
    ''' Seeks to the absolute offset 3, wherever the stream stands. Name, network type and
    ''' description follow in that order, each ending at a zero byte.
    ''' </summary>
    Public Sub ReadFrom(data As Byte())
        Try
            Using reader As New IO.BinaryReader(data.ToMemoryStream)
                ' CodePage field always seems to be there even though most items do not ever seem to see it
                ' it is usually set to 65001 (utf-8).
                reader.BaseStream.Seek(3, IO.SeekOrigin.Begin)

                ' " is always utf-8 iirc
                Me._Name = reader.ReadNullTerminatedAnsiString(65001)
                Me._NetworkType = reader.ReadNullTerminatedAnsiString(65001)
                Me._Description = reader.ReadNullTerminatedAnsiString(65001)
            End Using
        Catch
            ' Failures reach the caller unchanged, and fields already read keep their values.
            Throw
        End Try
    End Sub
End Class
End Namespace
