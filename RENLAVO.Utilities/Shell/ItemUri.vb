' Parses a URI shell item: a flag byte at offset 1, a 32-bit code page at offset 2 and a
' null-terminated Unicode URL from offset 6. An optional trailing block follows, and its start
' offset sits in the array's last two bytes. ExtraUriData reads that block and supplies the
' fragment.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class ItemUri
        Private ReadOnly _rootFolder As ItemRootFolder
        Private _codePage As Integer
        Private _flag As Byte
        Private _fragment As String = String.Empty
        Private _url As String = String.Empty
        Public Sub New(rootFolder As ItemRootFolder)
            _rootFolder = rootFolder
        End Sub
        Public ReadOnly Property CodePage As Integer
            Get
                Return _codePage
            End Get
        End Property
        Public ReadOnly Property Flag As Byte
            Get
                Return _flag
            End Get
        End Property
        Public ReadOnly Property Fragment As String
            Get
                Return _fragment
            End Get
        End Property
        Public ReadOnly Property Url As String
            Get
                Return _url
            End Get
        End Property
        Public Sub ReadFrom(data() As Byte)
            ' Every exception is swallowed, so malformed data leaves the fields only as far as
            ' reading got. Strings not yet read stay empty and numbers stay zero.
            Try
                Using reader As New BinaryReader(data.ToMemoryStream)
                    reader.BaseStream.Seek(1, SeekOrigin.Begin)
                    _flag = reader.ReadByte
                    _codePage = reader.ReadInt32
                    _url = reader.ReadNullTerminatedUnicodeString
                    ' A little-endian Int16 in the final two bytes gives the block's start; zero
                    ' or a negative value leaves Fragment empty.
                    reader.BaseStream.Seek(-2, SeekOrigin.End)
                    Dim num As Integer = reader.ReadInt16
                    If num > 0 Then
                        Dim extraData As New ExtraUriData(num)
                        extraData.ReadFrom(reader)
                        _fragment = extraData.Fragment
                    End If
                End Using
            Catch
            End Try
        End Sub
    End Class
End Namespace
